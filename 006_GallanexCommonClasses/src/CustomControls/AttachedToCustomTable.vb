' A Windows Forms control that shows the records of an ACT! custom table attached to a host
' record, built on usrAttachedToCustomTable with a Janus GridEX grid and a command bar.
' LoadSettings applies the toolbar visibility, the menu captions and an optional image read from
' the workgroup folder; it needs HostFramework and ChildEntityManager set first to show the
' table-specific caption and image. LoadPreferences opens a position wizard and re-applies
' settings when it is confirmed. The EntityBindingSource setter connects CurrentItemChanged and
' the edit form's open and close events to this control's handlers, and the HostFramework setter
' disconnects the binding handler when the framework is cleared.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Shared
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Framework.Notes
Imports Act.Framework.Histories
Imports Act.Framework.MutableEntities
Imports System.IO
Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls.usrOutlook
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports System.Drawing
Imports Gallanex.Common.Utilities


Namespace CustomControls
<ToolboxBitmap(GetType(DataGridView)), _
Category("Custom"), _
Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), _
Localizable(True), Browsable(True), _
Description("ACT! Custom Table Name ")> _
Partial Public Class AttachedToCustomTable


    Inherits usrAttachedToCustomTable

#Region " Variables "

    ''' <summary>
    ''' The events are Shared and Shadows, so a handler is attached to the type rather than to one
    ''' control, and these replace any same-named events of the base class.
    ''' </summary>
    Public Shared Shadows Event EventBeforeNew As EventHandlerEntity
    Public Shared Shadows Event EventAfterNew As EventHandlerEntity

    Public Shared Shadows Event EventBeforeSave As EventHandlerEntity
    Public Shared Shadows Event EventAfterSave As EventHandlerEntity

    Public Shared Shadows Event EventBeforeEdit As EventHandlerEntity
    Public Shared Shadows Event EventAfterEdit As EventHandlerEntity

    Public Shared Shadows Event EventBeforeDelete As EventHandlerEntity
    Public Shared Shadows Event EventAfterDelete As EventHandlerEntity

    Public Shared Shadows Event EventCommandClick As EventHandlerCommand

    Friend HostTableName As ACTData.ACTTableName

    ''' <summary>
    ''' State for the child records of the custom table; the manager also supplies the display name
    ''' and table name used in captions, column keys and log messages.
    ''' </summary>
    Dim _ChildEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Dim _ChildEntityBindingSource As BindingSource
    Dim _ChildEntityItem As CustomSubEntityGallanex
    Dim _ChildEntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Dim _ChildEntityIcon As System.Drawing.Icon
    Dim _ChildEntityBitMap As Bitmap

    Private _EntityBindingSource As BindingSource
    Dim _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Dim _HostFramework As ActFramework
    Dim _HostApplication As Object

    Dim _PreferencesNetwork As Preferences_Impact
    Dim _PreferencesEntity As Preferences_View
    Dim _preferences As Preferences_Impact

    Dim _CustomTableSortCriteria As SortCriteria()

#End Region

#Region " Design Time Button Access "
    Dim _LayoutFileNameandPath As String

    Dim _vContactNameFieldDescriptor As ContactFieldDescriptor
    Dim _vCompanyNameFieldDescriptor As CompanyFieldDescriptor
    Dim _vGroupNameFieldDescriptor As GroupFieldDescriptor
    Dim _vOpportunityNameFieldDescriptor As MutableEntityFieldDescriptor
    Dim _vHistoryNameFieldDescriptor As HistoryFieldDescriptor
    Dim _vNoteNameFieldDescriptor As NoteFieldDescriptor

    Friend WithEvents subItems As DataTable
    Friend WithEvents DataColumn1 As DataColumn
    Friend WithEvents DataColumn2 As DataColumn
    Friend WithEvents DataColumn3 As DataColumn

#End Region


    ''' <summary>
    ''' Native call that releases an icon handle created by Bitmap.GetHicon.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' GetHicon makes an unmanaged handle that Icon.FromHandle does not own, so the icon is cloned
    ''' into a managed copy and the handle is destroyed in Finally, even when cloning fails, to
    ''' avoid leaking one handle per call.
    ''' </summary>
    Private Shared Function IconFromBitmap(ByVal bmp As Bitmap) As System.Drawing.Icon
        Dim hIcon As IntPtr = bmp.GetHicon
        Try
            Return CType(System.Drawing.Icon.FromHandle(hIcon).Clone, System.Drawing.Icon)
        Finally
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
        End Try
    End Function

    ''' <summary>
    ''' Applies the current settings to the toolbar and menus; it returns False in every path, and
    ''' any error is logged rather than thrown.
    ''' </summary>
    Friend Function LoadSettings() As Boolean
        Try
            Me.UiCommandBarAttach.Visible = Me.ShowToolbar
            Me.mnuEntity.Text = Me.ACTCustomTable

            ' With no custom text and a known table, captions read like "New Project..." for a
            ' display name of Project; otherwise NewButtonText is used as is, which leaves blank
            ' captions when it is empty and no manager is set.
            If Me.NewButtonText = String.Empty And Not Me.ChildEntityManager Is Nothing Then
                Me.mnuEntityNew1.Text = "New " & Me.ChildEntityManager.ManagedEntity.DisplayName & "..."
                Me.mnuEntityNew2.Text = "New " & Me.ChildEntityManager.ManagedEntity.DisplayName & "..."
                Me.mnuEntityNew3.Text = "New " & Me.ChildEntityManager.ManagedEntity.DisplayName & "..."
            Else
                Me.mnuEntityNew1.Text = Me.NewButtonText
                Me.mnuEntityNew2.Text = Me.NewButtonText
                Me.mnuEntityNew3.Text = Me.NewButtonText
            End If

            ' Only looks for an image when none is set yet, so a bitmap assigned through
            ' ChildEntityBitMap is not replaced; the framework is needed to locate the workgroup
            ' folder.
            If Me.mnuEntity.Image Is Nothing And Not Me.HostFramework Is Nothing Then
                ' The path is the workgroup folder, then Gallanex\Toolkit, then the table name with
                ' a .jpg extension. For a table named Projects this gives
                ' <workgroup>\Gallanex\Toolkit\Projects.jpg.
                Dim TestBMPstr As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.ACTCustomTable & ".jpg"
                If File.Exists(TestBMPstr) Then
                    Dim bmp As Bitmap = Nothing
                    ' The image is copied into a new Bitmap inside the Using blocks, so the copy
                    ' no longer depends on the stream and the file is not left open after loading.
                    Using fs = New FileStream(TestBMPstr, FileMode.Open)
                        Using img = Image.FromStream(fs)
                            bmp = New Bitmap(img)
                        End Using
                    End Using

                    Me.mnuEntity.Image = bmp
                    ' The one bitmap is shared by all menu items, but each item gets its own icon
                    ' from a separate IconFromBitmap call.
                    Me.mnuEntity.Icon = IconFromBitmap(bmp)

                    Me.mnuEntityNew.Image = bmp
                    Me.mnuEntityNew.Icon = IconFromBitmap(bmp)
                    Me.mnuEntityNew1.Image = bmp
                    Me.mnuEntityNew1.Icon = IconFromBitmap(bmp)
                    Me.mnuEntityNew2.Image = bmp
                    Me.mnuEntityNew2.Icon = IconFromBitmap(bmp)
                    Me.mnuEntityNew3.Image = bmp
                    Me.mnuEntityNew3.Icon = IconFromBitmap(bmp)
                End If
            End If

        Catch ex As Exception
            ' The table name is added to the log entry when a manager is set, and left blank
            ' otherwise.
            LogError.Write(ex, "AttachedToCustom:LoadPreferences: " & If(Me.ChildEntityManager Is Nothing, "", Me.ChildEntityManager.ManagedEntity.Name))
        End Try

        Return False
    End Function

    Property RunDesignerWizard() As Boolean
        Get
            Return Me._RunDesignerWizard
        End Get
        Set(ByVal value As Boolean)
            Me._RunDesignerWizard = value
        End Set
    End Property
    ''' <summary>
    ''' Runs the wizard only at design time, with RunDesignerWizard True only while LoadPreferences
    ''' runs; errors are ignored.
    ''' </summary>
    Sub RunWizard()
        Try
            If Me.DesignMode Then
                Me.RunDesignerWizard = True
                Me.LoadPreferences()
                Me.RunDesignerWizard = False
            End If
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Returns True only when the wizard is confirmed, and False when it is cancelled or fails.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean
        Dim CurrentName As String = Me.Name
        Try

            ' The control's Name is temporarily set to "ShowToolbar" or "HideToolbar" while the
            ' wizard is open; the real name is restored on the OK, cancel and error paths.
            If Me._ShowToolbar = True Then
                Me.Name = "ShowToolbar"
            Else
                Me.Name = "HideToolbar"
            End If

            ' Using disposes the dialog whichever way it closes.
            Using oFrm As New wzdComponentPosition(Me.HostFramework, Me)
            If oFrm.ShowDialog = DialogResult.OK Then
                Me.Dock = oFrm.DockState
                Me.ShowToolbar = oFrm.ShowToolbar
                ' The name is restored before LoadSettings runs, so settings are applied under the
                ' control's real name.
                Me.Name = CurrentName
                LoadSettings()
            Else
                Me.Name = CurrentName
                Return False
            End If
            End Using

            Return True


        Catch ex As Exception
            Me.Name = CurrentName
            LogError.Write(ex, "AttachToCustomTable:LoadPreferences")
        End Try
        Return False
    End Function
    Property CustomTableSortCriteria As SortCriteria()
        Get
            Return Me._CustomTableSortCriteria
        End Get
        Set(ByVal value As SortCriteria())
            Me._CustomTableSortCriteria = value
        End Set
    End Property
    ''' <summary>
    ''' Upper-cased table name, for example "PROJECTS" for Projects, or an empty string when no
    ''' manager is set.
    ''' </summary>
    <Browsable(False)> _
   Public ReadOnly Property EntityName() As String
        Get
            If Not Me.ChildEntityManager Is Nothing Then
                Return Me.ChildEntityManager.ManagedEntity.Name.ToUpper
            Else
                Return ""
            End If
        End Get
    End Property
    <Browsable(False)> _
   Public Property HostApplication() As Object
        Get
            Return Me._HostApplication
        End Get
        Set(ByVal value As Object)
            Me._HostApplication = value

        End Set
    End Property
    <Browsable(False)> _
    Public Overloads Property HostFramework() As ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal value As ActFramework)

            Me._HostFramework = value
            ' Clearing the framework disconnects EntityChanged from the current binding source;
            ' the source itself is kept.
            If value Is Nothing And Not Me._EntityBindingSource Is Nothing Then
                RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If

            ' Assigning the property its own value runs its setter again after the framework has
            ' changed.
            Me.ACTCustomTable = Me.ACTCustomTable

        End Set
    End Property
    Public ReadOnly Property GetGridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return GridEX_CustomTables
        End Get
    End Property
    ''' <summary>
    ''' Builds the key from the table name, for example "Projects ColorInList", and also stores it
    ''' in _ColorInListColumnKey; ChildEntityManager must be set.
    ''' </summary>
    Private ReadOnly Property ColorInListColumnKey() As String
        Get
            _ColorInListColumnKey = Me.ChildEntityManager.ManagedEntity.Name & " ColorInList"
            Return _ColorInListColumnKey
        End Get
    End Property

    ''' <summary>
    ''' Key made of the table name, a space, then the name again with ID, for example "Projects
    ''' ProjectsID"; ChildEntityManager must be set.
    ''' </summary>
    Private ReadOnly Property RecordGUIDColumnKey() As String
        Get
            Return Me.ChildEntityManager.ManagedEntity.Name & " " & Me.ChildEntityManager.ManagedEntity.Name & "ID"
        End Get

    End Property

    Public Property ChildEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ChildEntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))

            Me._ChildEntityManager = value

        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when no manager is set or when the lookup throws.
    ''' </summary>
    Public ReadOnly Property ChildEntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor

        Get
            Try
                If Me.ChildEntityManager Is Nothing Then Return Nothing

                Return CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.ChildEntityManager.ManagedEntity.Name)

            Catch ex As Exception

                Return Nothing
            End Try

        End Get
    End Property

    Private Property ChildEntityItem() As CustomSubEntityGallanex
        Get
            Return Me._ChildEntityItem
        End Get
        Set(ByVal value As CustomSubEntityGallanex)

            Me._ChildEntityItem = value

        End Set
    End Property
    ''' <summary>
    ''' Only mnuEntity, mnuEntityNew1 and mnuEntityNew get the icon; assigning Nothing stores it but
    ''' leaves the menus' current icons in place.
    ''' </summary>
    Public Property ChildEntityIcon() As Icon
        Get
            Return Me._ChildEntityIcon
        End Get
        Set(ByVal value As Icon)
            Me._ChildEntityIcon = value
            If Not value Is Nothing Then
                Me.mnuEntity.Icon = value
                Me.mnuEntityNew1.Icon = value
                Me.mnuEntityNew.Icon = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same rule as ChildEntityIcon: only three menu items are updated, and Nothing leaves their
    ''' images unchanged.
    ''' </summary>
    Public Property ChildEntityBitMap() As Bitmap
        Get
            Return Me._ChildEntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            Me._ChildEntityBitMap = value

            If Not value Is Nothing Then

                Me.mnuEntity.Image = value
                Me.mnuEntityNew1.Image = value
                Me.mnuEntityNew.Image = value
            End If
        End Set
    End Property
    Public Property ChildEntityBindingSource() As BindingSource

        Get
            Return Me._ChildEntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            Me._ChildEntityBindingSource = value
        End Set

    End Property
    Public Property ChildEntityList() As CustomEntityList(Of CustomSubEntityGallanex)

        Get
            Return Me._ChildEntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            Me._ChildEntityList = value
        End Set

    End Property
    Public Property EntityGridMode() As GridMode
        Get
            Return Me._EntityGridMode
        End Get
        Set(ByVal value As GridMode)
            Me._EntityGridMode = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a manager refreshes the UI right away; assigning Nothing only clears the field.
    ''' </summary>
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))

            Me._EntityManager = value

            If Not value Is Nothing Then

                Me.RefreshUI()

            End If

        End Set
    End Property

    Public Property EntityBindingSource() As BindingSource
        Get
            Return Me._EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)

            ' The old source is kept so its handler can be removed once the field points at the
            ' new one.
            Dim oldSource As BindingSource = Me._EntityBindingSource
            Me._EntityBindingSource = value
            If Not value Is Nothing Then
                If Not oldSource Is Nothing Then RemoveHandler oldSource.CurrentItemChanged, AddressOf Me.EntityChanged
                ' Handlers are removed before being added, so setting the same source again does
                ' not attach them twice and fire EntityChanged more than once.
                RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf Me.frmSubEntityItemEditGallanexClose
                RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf Me.frmSubEntityItemEditGallanexOpen

                AddHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf Me.frmSubEntityItemEditGallanexClose
                AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf Me.frmSubEntityItemEditGallanexOpen

            Else
                ' Clearing the source disconnects the old source and the edit form events, so this
                ' control stops receiving their notifications.
                If Not oldSource Is Nothing Then
                    RemoveHandler oldSource.CurrentItemChanged, AddressOf Me.EntityChanged
                    RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexClose, AddressOf Me.frmSubEntityItemEditGallanexClose
                    RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf Me.frmSubEntityItemEditGallanexOpen

                End If

            End If

        End Set
    End Property

End Class
End Namespace
