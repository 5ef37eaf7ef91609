' Declares the fields, events and native import behind a Windows Form that edits a note linked to
' a custom sub-entity, alongside the designer-built controls. The Dispose override frees the
' designer component container and then always hands off to the base form. Most state is per
' instance (drag and resize flags, remembered positions, colours, entity references), but the
' timing values and every event are Shared, so all open instances see the same values and the same
' subscriber lists.
Imports System.ComponentModel
Imports Act.Shared
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Act.Framework.Paragraphs
Imports System.Threading
Imports System.ComponentModel.Design
Imports System.Runtime.InteropServices
Imports Janus.Windows.UI.CommandBars
Imports System.Drawing.Drawing2D
Imports Act.UI.Forms
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports Act.Framework.Attributes
Imports Act.Framework.CustomEntities
Imports Act.Framework.Interfaces
Imports Act.UI.Core.Interfaces
Imports Act.UI.Core
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraBars


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form releases its window handle even if disposing
        ' the component container throws.
        Try
            ' components stays Nothing when the designer added no components, and disposing is
            ' False on the finalizer path, where managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnuNote_HideAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_ShowAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator3 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Dock1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuNote_Close1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents lblClose As Label

#Region "Designe Related Events, Const and Functions for Form"

    ''' <summary>
    ''' This is the Win32 window class style flag 0x20000; it only has an effect if it is ORed into
    ''' the class style while the window is being created.
    ''' </summary>
    Private Const CS_DROPSHADOW As Integer = &H20000

    ''' <summary>
    ''' The call returns a GDI region handle with rounded corners whose size is set by the two
    ''' ellipse arguments; the right and bottom edges are exclusive, and the caller must free the
    ''' handle with DeleteObject unless SetWindowRgn has taken ownership of it.
    ''' </summary>
    <DllImport("Gdi32.dll", EntryPoint:="CreateRoundRectRgn")> _
    Private Shared Function CreateRoundRectRgn(ByVal nLeftRect As Integer, ByVal nTopRect As Integer, ByVal nRightRect As Integer, ByVal nBottomRect As Integer, ByVal nWidthEllipse As Integer, ByVal nHeightEllipse As Integer) As IntPtr
    End Function

#End Region

#Region " Events "

    ''' <summary>
    ''' Because these events are Shared, one subscription receives the raise from any instance, and
    ''' a handler that is never removed stays alive for the whole process; Shadows hides any
    ''' same-named base member.
    ''' </summary>
    Private Shared Shadows Event CustomSubEntityNew As CustomSubEntityEventHandler
    Private Shared Shadows Event CustomSubEntitySave As CustomSubEntityEventHandler
    Private Shared Shadows Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Private Shared Shadows Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Private Shared Shadows Event CustomSubEntityCancel As CustomSubEntityEventHandler
    Private Shared Shadows Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    Private Shared Shadows Event CurrentSubItemChanged As CustomSubEntityEventHandler
    Private Shared Shadows Event CurrentFieldValidating As CustomSubEntityEventHandler


    ''' <summary>
    ''' These opening and closing notifications use the UI handler delegate instead of the
    ''' data-level one used above.
    ''' </summary>
    Private Shared Shadows Event FormOpen As CustomSubEntityUIEventHandler
    Private Shared Shadows Event FormClose As CustomSubEntityUIEventHandler


    'New
    Private Shared Shadows Event btnCloseClick As EventHandler
    Private Shared Shadows Event btnCancelClick As EventHandler
    Private Shared Shadows Event btnColorClick As EventHandler

    ''' <summary>
    ''' The button events carry a plain EventHandler, so subscribers get no sub-entity details in
    ''' the arguments.
    ''' </summary>
    Private Shared Shadows Event btnDeleteClick As EventHandler
    Private Shared Shadows Event btnUnDockAllClick As EventHandler
    Private Shared Shadows Event btnDockAllClick As EventHandler
    Private Shared Shadows Event btnHideAllClick As EventHandler
    Private Shared Shadows Event BtnNewClick As EventHandler
    Private Shared Shadows Event btnSaveClick As EventHandler
    Private Shared Shadows Event btnShowAllClick As EventHandler
    'End New

#End Region

    ''' <summary>
    ''' Both values are Shared, so changing either one affects every instance of this form.
    ''' </summary>
    Private Shared nShowTime As Integer = 50
    Private Shared nHideTime As Integer = 0


    Friend _HostFramework As ActFramework
    Friend _HostApplication As Act.UI.ActApplication

    Private Preferences_Entity As Preferences_View
    Private PreferencesNetwork As Preferences_Impact

    ''' <summary>
    ''' Each handle starts as Nothing, and its WithEvents Handles bindings only attach once a
    ''' control is assigned to it.
    ''' </summary>
    Private WithEvents ResizeMeButton As System.Windows.Forms.Label = Nothing
    Private WithEvents ResizeMeButton_Bottom As CustomControls.PanelGallanex = Nothing
    Private WithEvents ResizeMeButton_Top As CustomControls.PanelGallanex = Nothing
    Private WithEvents ResizeMeButton_Left As CustomControls.PanelGallanex = Nothing
    Private WithEvents ResizeMeButton_Right As CustomControls.PanelGallanex = Nothing

    Private WithEvents pnlMenuBarCenter As CustomControls.PanelGallanex = Nothing
    Private WithEvents pnlMenuBarLeft As CustomControls.PanelGallanex = Nothing
    Private WithEvents pnlMenuBarRight As CustomControls.PanelGallanex = Nothing
    Private janusSuperTip1 As New Janus.Windows.Common.JanusSuperTip

    Friend WithEvents usrPanelNavBar As usrPanelNavBarV2

    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.[New] '1 View, 2 Edit, 3 New
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.Normal
    ''' <summary>
    ''' The form keeps its own entity manager alongside the parent manager below, and both hold the
    ''' same sub-entity type.
    ''' </summary>
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityGridEx As GridEX


    Private _ParentEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    Private BindingsControlsCompleted As Boolean
    Private _isDirty As Boolean = False

    Private _ParentEntityForm As frmSubEntityItemEditGallanex


    Private _isActive As Boolean = False
    Private DLYLayoutFileName As String = String.Empty
    Private _RememberLastPosition As Boolean = True
    Private PreferencesSMT As Preferences_SmartNotes

    ''' <summary>
    ''' These are per-instance defaults of 200 by 175 that other members can change.
    ''' </summary>
    Dim MinimumWidth As Integer = 200
    Dim MinimumHeight As Integer = 175

    ''' <summary>
    ''' The drag state starts cleared, with start_point at the origin.
    ''' </summary>
    Dim dragging As Boolean = False
    Dim resizing As Boolean = False
    Dim start_point As New Point(0, 0)

    Dim ShowLocation As New Point(0, 0)
    ''' <summary>
    ''' ShowSize is a Point rather than a Size, so X holds the width and Y holds the height.
    ''' </summary>
    Dim ShowSize As New Point(0, 0)

    Dim ShowHidden As Boolean = False
    ''' <summary>
    ''' These are Friend so that other classes in the same assembly can read and write them
    ''' directly.
    ''' </summary>
    Friend _Tempheight As Integer = 0
    Friend _Tempwidth As Integer = 0
    Friend _TempX As Integer = 0
    Friend _TempY As Integer = 0

    Private _NoteRTF As String = String.Empty
    ''' <summary>
    ''' A new note starts with AliceBlue and LightBlue until other colours are assigned.
    ''' </summary>
    Private _Color1 As System.Drawing.Color = Color.AliceBlue
    Private _Color2 As System.Drawing.Color = Color.LightBlue
    Private _draggable As Boolean = True

    ''' <summary>
    ''' _testMode is True by default.
    ''' </summary>
    Private _testMode As Boolean = True
    ''' <summary>
    ''' The names are separated by a comma and a space, so splitting on the comma alone would leave
    ''' " NoteArea" with a leading space.
    ''' </summary>
    Private exclude_list As String = "lblResizer, NoteArea"

    ''' <summary>
    ''' InitializeComponent has to run before any designer control field is used, because until then
    ''' those fields are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
