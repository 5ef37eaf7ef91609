' Holds the state for editing one custom sub-entity item: the host framework and application, the
' entity manager and descriptor, a binding source whose current item is the record being edited, a
' grid, and the parent item and manager. Getter functions expose that state to outside code.
' Shared events let any listener react to item lifecycle, field validation and form open or close.
' The isDirty setter raises CustomSubEntityIsDirty and mirrors the flag to the navigation panel.
' SetCurrentLayoutFileName keeps a layout path only after CurrentLayoutFileExists has found it,
' copied a default into place or opened the designer.
Option Strict Off
Option Explicit On 

#Region "Imports statements"

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Activities
Imports Act.UI
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Janus
Imports Gallanex.Common.GridEX
Imports Gallanex.UI.Designer
Imports Act.Framework.Security
Imports Act.Framework.Reports
Imports DevComponents.DotNetBar
Imports Gallanex.Common.Data
Imports System.Data.OleDb
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Views



#End Region 'Imports statements

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSubEntityItemEditGallanex
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' The container owns errorProvider1 and PrintForm1, so they are released only on an
            ' explicit Dispose call (disposing True), not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubEntityItemEditGallanex))
        Me.errorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'errorProvider1
        '
        Me.errorProvider1.ContainerControl = Me
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'frmSubEntityItemEditGallanex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(860, 493)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmSubEntityItemEditGallanex"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmEntity"
        CType(Me.errorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents errorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm


#Region "Custom code events"

#Region "CustomSubEntity"

#Region "Custom Sub entity Events"

    ''' <summary>
    ''' These events are Shared, so one subscription receives notifications from every instance of
    ''' this form, and handlers stay attached after an individual form closes.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler

    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler

    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler

    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler

    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler

    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler

#End Region

#End Region

#Region "CurrentPropertyChanged"

    ''' <summary>
    ''' Shared like the events above, so listeners cannot tell instances apart except through the
    ''' sender and event arguments.
    ''' </summary>
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler

#End Region

#Region "CurrentPropertyValidating"

    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidated As CustomSubEntityEventHandler

#End Region

#End Region

#Region "UI events"

#Region "CustomSubEntityItem"

    ''' <summary>
    ''' These UI events are Shared as well and use the UI handler signature rather than the item
    ''' handler signature.
    ''' </summary>
    Public Shared Event frmSubEntityItemEditGallanexOpen As CustomSubEntityUIEventHandler

    Public Shared Event frmSubEntityItemEditGallanexClose As CustomSubEntityUIEventHandler

#End Region

#Region "Form"

    Public Shared Event EventFormOpen As CustomSubEntityUIEventHandler

    Public Shared Event EventFormClose As CustomSubEntityUIEventHandler

#End Region

#End Region

#Region "Form properties"

    ''' <summary>
    ''' These Friend fields are filled from elsewhere in the form; PreferencesNetwork must be set
    ''' before CurrentLayoutFileExists runs, because that method reads its PreferenceFolderShared.
    ''' </summary>
    Friend _HostFramework As ActFramework
    Friend _HostApplication As ActApplication
    Friend Preferences_Entity As Preferences_View
    Friend PreferencesNetwork As Preferences_Impact

    Dim janusSuperTip1 As New Janus.Windows.Common.JanusSuperTip

    Private WithEvents usrPanelNavBar As Gallanex.Common.Classes.usrPanelNavBarV2
    Private WithEvents _EntityBindingSource As BindingSource
    ''' <summary>
    ''' A new form starts in Edit view mode and with no tab mode until a caller changes them.
    ''' </summary>
    Friend _EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Edit
    Friend _EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.None
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' The parent item stays Nothing until it is assigned; the dirty event passes whatever value it
    ''' holds.
    ''' </summary>
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    Private BindingsControlsCompleted As Boolean
    ''' <summary>
    ''' Read and written through the isDirty property, so that setting it also notifies listeners
    ''' and the navigation panel.
    ''' </summary>
    Private _isDirty As Boolean = False
    Friend _isNew As Boolean = False
    Private _ParentEntityForm As frmSubEntityItemEditGallanex
    ''' <summary>
    ''' Shared, so assigning Activity on one form changes the value seen by every open instance.
    ''' </summary>
    Friend Shared _Activity As Act.Framework.Activities.Activity
    Private _RememberLastPosition As Boolean = True

#End Region

    Private oDSMathFunctions As DataSet = Nothing
    Private Compiler As Gallanex.Common.Utilities.CompilerDynamicVB

    ''' <summary>
    ''' Stays empty until SetCurrentLayoutFileName accepts a path that passes
    ''' CurrentLayoutFileExists.
    ''' </summary>
    Private CurrentLayoutFileName As String = String.Empty

    Public Property EntityViewMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property

    Friend Property EntityTabMode() As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal value As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode)
            _EntityTabMode = value
        End Set
    End Property

    Public Shared Property Activity() As Act.Framework.Activities.Activity
        Get
            Return _Activity
        End Get
        Set(ByVal value As Act.Framework.Activities.Activity)
            _Activity = value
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
    ''' Get entity name method
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetEntityName() As String

        ' Needs EntityManager to be assigned first; it returns the proper-cased name of the
        ' managed entity, the same value as the private EntityName property.
        Return ProperCase(EntityManager.ManagedEntity.Name)

    End Function

    Public Function GetEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function

    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function

    Public Function GetEntityItem() As CustomSubEntityGallanex
        ' BindingSource.Current is Nothing when the list is empty, so callers can receive Nothing;
        ' with Option Strict Off the Object is converted implicitly, and that conversion throws if
        ' the current item is another type.
        Return EntityBindingSource.Current

    End Function

    Public Function GetEntityBindingSource() As BindingSource
        Return EntityBindingSource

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

    Public Function GetHostFramework() As ActFramework
        Return HostFramework
    End Function

    Public Function GetHostApplication() As ActApplication
        Return HostApplication
    End Function

    Public Property HostApplication() As ActApplication
        Get
            ' Lazily falls back to CommonPlugin.ACTAPP on the first read when no application was
            ' assigned, and caches it, so later reads keep that value unless the setter replaces
            ' it.
            If _HostApplication Is Nothing Then _HostApplication = CommonPlugin.ACTAPP
            Return _HostApplication
        End Get
        Set(ByVal value As ActApplication)
            _HostApplication = value
        End Set
    End Property

    Public Property HostFramework() As ActFramework
        Get
            ' Unlike HostApplication there is no fallback, so this returns Nothing until a caller
            ' assigns it.
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
        End Set
    End Property

#Region "Private/Shared methods."

#Region "Methods"

    Public Function GetIsNew() As Boolean
        Return _isNew
    End Function

#End Region

#End Region

#Region "Private/Shared properties."

#Region "Properties"

    ''' <summary>
    ''' The cObject argument is only used as the event sender; the getter ignores it and returns the
    ''' single form-level flag.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
            ' Only a change to True notifies CustomSubEntityIsDirty listeners; clearing the flag
            ' is silent to them, but the navigation panel is updated in both cases.
            If value = True Then
                ' DirectCast throws if the current item is not a CustomSubEntityGallanex, and
                ' EntityName needs EntityManager, so both must be valid before anything marks the
                ' form dirty.
                Dim e As New CustomEntityItemEventArgs(DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex), _
                 ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)

                RaiseEvent CustomSubEntityIsDirty(cObject, e)

            End If
            ' usrPanelNavBar must already exist here, otherwise setting isDirty throws a
            ' NullReferenceException after the event has already been raised.
            Me.usrPanelNavBar.isDirty = value
        End Set
    End Property

    ''' <summary>
    ''' Property: Need to refresh list
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property NeedToRefreshList() As Boolean
        Get
            Return _NeedToRefreshList
        End Get
        Set(ByVal value As Boolean)

            _NeedToRefreshList = value

        End Set
    End Property

    ''' <summary>
    ''' Property: Entity grid.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property EntityGridEx() As Janus.Windows.GridEX.GridEX
        Get
            Return _EntityGridEx
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            _EntityGridEx = value
        End Set
    End Property

    Private ReadOnly Property EntityName() As String
        Get
            Return ProperCase(EntityManager.ManagedEntity.Name)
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

    ''' <summary>
    ''' Property: Entity manager.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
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

    Private Property ParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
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


#End Region

#End Region

    ''' <summary>
    ''' When the check fails the previously stored layout name is kept unchanged, so a failed call
    ''' never clears an existing layout.
    ''' </summary>
    Public Sub SetCurrentLayoutFileName(ByVal CurrentLayoutFileName As String)
        ' checking
        If Not CurrentLayoutFileExists(CurrentLayoutFileName) Then Exit Sub
        Me.CurrentLayoutFileName = CurrentLayoutFileName
    End Sub

    ''' <remarks>
    ''' Sections - 
    ''' 1. If the current layout file name can not be found, copy the default *.dly
    ''' layout file from the shared preference folder.
    ''' 2. If the layout file still does not exist, open the designer so that the
    ''' layout can be created.
    ''' </remarks>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileName As String) As Boolean
        ' checking
        Try
            ' look for current layout file name
            If System.IO.File.Exists(CurrentLayoutFileName) Then Return True
            ' section 1
            Dim cImportDefaultLayout As String = Me.PreferencesNetwork.PreferenceFolderShared & Me.EntityName & ".dly"
            ' The default path is the shared folder joined directly to the entity name, so the
            ' folder string must end with a separator; for example, folder "P\" and entity
            ' "Orders" give "P\Orders.dly".
            If Not System.IO.File.Exists(CurrentLayoutFileName) And System.IO.File.Exists(cImportDefaultLayout) Then
                ' Copy is called without overwrite, which is valid here because the target was
                ' just found to be missing.
                System.IO.File.Copy(cImportDefaultLayout, CurrentLayoutFileName)
            End If
            ' section 2
            If Not System.IO.File.Exists(CurrentLayoutFileName) Then
                ' The designer shell is only constructed here; the file check that follows decides
                ' whether the designer actually produced the layout file.
                Dim designerShell As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileName, _
                                                           Me.FindForm(), Me.EntityName, Me.HostFramework, _
                                                           CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityName), True, True)
            End If
            ' recheck to see if file exists
            If System.IO.File.Exists(CurrentLayoutFileName) Then Return True
            ' Reached when neither the copy nor the designer created the file, so the caller keeps
            ' its old layout name.
            Return False
        Catch ex As Exception
            ' Any failure, including a missing PreferencesNetwork or an I/O error during the copy,
            ' is logged and treated as "file does not exist".
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try
        Return False
    End Function

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)

        ' Every added control gets the tooltip hover handler, and the recursion below extends it
        ' to all nested children, because a container being added does not raise this event for
        ' the controls already inside it.
        AddHandler e.Control.MouseHover, AddressOf Tooltip_MouseHover
        If e.Control.HasChildren Then
            Dim c As Control
            For Each c In e.Control.Controls
                ' The recursive call runs this override again, so MyBase.OnControlAdded, and with
                ' it the form's ControlAdded event, also fires once for each nested descendant.
                OnControlAdded(New ControlEventArgs(c))
            Next
        End If
        ' Called after the handler wiring, so ControlAdded subscribers see a control that already
        ' has its hover handler attached.
        MyBase.OnControlAdded(e)

    End Sub


End Class
