' Hosts one custom sub-entity record in a floating note window that can be dragged, resized,
' recoloured and faded in and out. ShowEntity or ShowEntityDialog wires the skin panels and opens
' the form, and SetBinding walks every control to pass in host context and bind marked fields to
' EntityBindingSource. Edited fields then feed the math-formula engine, which writes computed
' values back into the current record. Saving goes through SaveChanges, which navigation, docking,
' deactivation and closing call first. DialogResult also works as a state flag that the closing,
' math and save paths read to choose between saving, skipping and aborting.
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.ManagedEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit
Imports DevComponents.DotNetBar
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Components
Imports Gallanex.UI.Designer
Imports Gallanex.Common.Classes.CustomControls

Partial Public Class frmSubEntityItemEditSmartNotes

#Region "Forms Factory"

    ''' <summary>
    ''' Handlers of this type receive a CustomEntityItemEventArgs built from the current record, the
    ''' parent item, the entity name, the manager and the binding source. The Preferences_View slot
    ''' is always passed as Nothing here.
    ''' </summary>
    Public Delegate Sub CustomSubEntityEventHandler(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub EventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Every event in this block is Shared, so one subscription hears every note window of this
    ''' class. The sender or args must be used to tell which window raised it. A shared event keeps
    ''' its subscribers reachable until they remove their handlers.
    ''' </summary>
    Public Shared Event CustomSubEntityNew As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntitySave As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityIsDirty As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityDelete As CustomSubEntityEventHandler
    Public Shared Event CustomSubEntityCancel As CustomSubEntityEventHandler
    ''' <summary>
    ''' Raised by SaveChanges before Update. A subscriber that sets Cancel on the args stops the
    ''' save, and the record is then marked dirty instead.
    ''' </summary>
    Public Shared Event CustomSubEntityBeforeSave As CustomSubEntityEventHandler
    Public Shared Event CurrentSubItemChanged As CustomSubEntityEventHandler
    Public Shared Event CurrentFieldValidating As CustomSubEntityEventHandler
    Public Shared Event FormOpen As CustomSubEntityUIEventHandler
    Public Shared Event FormClose As CustomSubEntityUIEventHandler
    ''' <summary>
    ''' These plain events are raised from the context menu handler before the form carries out the
    ''' matching action itself, so listeners see the click first.
    ''' </summary>
    Public Shared Event btnCloseClick As EventHandler
    Public Shared Event btnCancelClick As EventHandler
    Public Shared Event btnColorClick As EventHandler
    Public Shared Event btnDeleteClick As EventHandler
    Public Shared Event btnUnDockAllClick As EventHandler
    Public Shared Event btnDockAllClick As EventHandler
    Public Shared Event btnHideAllClick As EventHandler
    Public Shared Event BtnNewClick As EventHandler
    Public Shared Event btnSaveClick As EventHandler
    Public Shared Event btnShowAllClick As EventHandler

    Private Shared nShowTime As Integer = 50
    Private Shared nHideTime As Integer = 0
#End Region

#Region "Get Methods"
    Public Function GetEntityName() As String
        Return _EntityName
    End Function

    Public Function GetEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Return _EntityManager
    End Function

    Public Function GetEntityDescriptor() As CustomEntityDescriptor
        Return _EntityDescriptor
    End Function

    ''' <summary>
    ''' Casts the binding source's current object, so this throws if Current holds anything other
    ''' than a CustomSubEntityGallanex. It returns Nothing when the list is empty.
    ''' </summary>
    Public Function GetEntityItem() As CustomSubEntityGallanex
        Return CType(EntityBindingSource.Current, CustomSubEntityGallanex)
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
#End Region

#Region "Properties"
    Private Const CS_DROPSHADOW As Integer = 131072

    Private Preferences_Entity As Preferences_View
    Private PreferencesNetwork As Preferences_Impact
    Friend _HostFramework As Act.Framework.ActFramework
    Friend _HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Exposed as Object, but the setter casts to ActApplication, so any other type throws
    ''' InvalidCastException. ShowEntity later casts the same value to Form to use it as the owner
    ''' window.
    ''' </summary>
    Friend Property HostApplication() As Object
        Get

            Return _HostApplication
        End Get
        Set(ByVal value As Object)
            _HostApplication = CType(value, Act.UI.ActApplication)
        End Set
    End Property

    Friend Property HostFramework() As ActFramework
        Get

            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)

            _HostFramework = value

        End Set
    End Property

#Region "NavBar Enable/Disable"

    ''' <summary>
    ''' These resize handles are not created here. AddSkin finds them by control name and attaches
    ''' the mouse handlers, so each stays Nothing when the designed layout has no control of that
    ''' name.
    ''' </summary>
    Private WithEvents ResizeMeButton As Label
    Private WithEvents ResizeMeButton_Bottom As PanelGallanex
    Private WithEvents ResizeMeButton_Top As PanelGallanex
    Private WithEvents ResizeMeButton_Left As PanelGallanex
    Private WithEvents ResizeMeButton_Right As PanelGallanex

    ''' <summary>
    ''' Because these fields are WithEvents, assigning one in AddSkin or BackColorGradient also
    ''' hooks any Handles clause that names it. lblMenu_Click reaches pnlMenuBarCenter's MouseClick
    ''' this way.
    ''' </summary>
    Private WithEvents pnlMenuBarCenter As PanelGallanex
    Private WithEvents pnlMenuBarLeft As PanelGallanex
    Private WithEvents pnlMenuBarRight As PanelGallanex


    Dim janusSuperTip1 As Janus.Windows.Common.JanusSuperTip
    Friend WithEvents usrPanelNavBar As usrPanelNavBarV2

    Private WithEvents _EntityBindingSource As BindingSource

    Friend _EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode
    Friend _EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode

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
#End Region

    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityName As String
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Dim _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Dim _ParentEntityItem As CustomSubEntityGallanex
    Private _ACTTable As String
    Dim _NeedToRefreshList As Boolean
    ''' <summary>
    ''' Set by SetBinding on its first run so that the control walk, and the Validated handlers it
    ''' adds, happen only once per form instance.
    ''' </summary>
    Dim BindingsControlsCompleted As Boolean
    Private _isDirty As Boolean

    Friend _isDocked As Boolean

    Private _ParentEntityForm As frmSubEntityItemEditGallanex

    Private _isActive As Boolean

    Private DLYLayoutFileName As String
    Private _RememberLastPosition As Boolean
    Dim PreferencesSMT As Preferences_SmartNotes
    Public Property RememberLastPosition() As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(ByVal value As Boolean)

            _RememberLastPosition = value
        End Set
    End Property
#End Region

#Region "Smart Notes"
    ''' <summary>
    ''' Lower bounds read by the resize handlers. The bottom, right and corner handles clamp to
    ''' them, while the top and left handles simply ignore a move that would go below them.
    ''' </summary>
    Dim MinimumWidth As Integer
    Dim MinimumHeight As Integer

    ''' <summary>
    ''' Both flags stay True only between a mouse-down and the matching mouse-up. Form_MouseMove
    ''' moves the window only while dragging is set and resizing is not, so a resize never also
    ''' drags.
    ''' </summary>
    Dim dragging As Boolean
    Dim resizing As Boolean
    ''' <summary>
    ''' Subtracted from the cursor's screen position in Form_MouseMove. It must hold the cursor's
    ''' offset inside the form for the window to follow the pointer without jumping.
    ''' </summary>
    Dim start_point As System.Drawing.Point

    Dim ShowLocation As Drawing.Point
    Dim ShowSize As Drawing.Point
    Dim ShowHidden As Boolean

    Friend _Tempheight As Integer
    Friend _Tempwidth As Integer
    Friend _TempX As Integer
    Friend _TempY As Integer


    Dim _NoteRTF As String
    Dim _Color1, _Color2 As Drawing.Color

    Dim _draggable As Boolean
    Private _testMode As Boolean
    Private exclude_list As String

    ''' <summary>
    ''' Declares the Win32 GDI function that builds a rounded-rectangle region from two corner
    ''' points and the width and height of the corner ellipse.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("Gdi32.dll", EntryPoint:="CreateRoundRectRgn")> _
    Private Shared Function CreateRoundRectRgn(ByVal nLeftRect As Integer, ByVal nTopRect As Integer, ByVal nRightRect As Integer, ByVal nBottomRect As Integer, ByVal nWidthEllipse As Integer, ByVal nHeightEllipse As Integer) As IntPtr
    End Function
#End Region

#Region " Properties "
    Friend Property EntityBindingSource() As BindingSource

        Get
            Return _EntityBindingSource
        End Get

        Set(ByVal Value As BindingSource)

            _EntityBindingSource = Value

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

    Private Property isActive() As Boolean

        Get
            Return _isActive
        End Get

        Set(ByVal Value As Boolean)

            _isActive = Value

        End Set

    End Property

    ''' <summary>
    ''' The cObject argument is only used as the sender of CustomSubEntityIsDirty. Reading ignores
    ''' it and returns the single form-wide flag.
    ''' </summary>
    Private Property isDirty(ByVal cObject As Object) As Boolean

        Get
            Return _isDirty
        End Get

        Set(ByVal Value As Boolean)

            _isDirty = Value

            If Value = True Then

                ' Only a change to True notifies listeners. Clearing the flag after a save raises
                ' nothing.
                Dim cEventArgs As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, CType(Nothing, Preferences_View))
                RaiseEvent CustomSubEntityIsDirty(cObject, cEventArgs)
            End If

            ' This goes through the usrPanelNavBarV2 type rather than the usrPanelNavBar instance,
            ' so the dirty state is set at type level, not on this form's own bar.
            usrPanelNavBarV2.isDirty = Value

        End Set

    End Property

    ''' <summary>
    ''' Besides storing the flag, the setter keeps the left menu panel's glyph and the Dock All menu
    ''' item's caption and shortcut in step with the docked state.
    ''' </summary>
    Public Property isDocked() As Boolean
        Get
            Return _isDocked
        End Get
        Set(ByVal value As Boolean)
            _isDocked = value
            If value = True Then
                ' pnlMenuBarLeft is only assigned by AddSkin or BackColorGradient, so before
                ' either has run the glyph is skipped and only the menu item is updated.
                If Not pnlMenuBarLeft Is Nothing Then pnlMenuBarLeft.Text = Chr(223)
                mnuNote_DockAll.Text = "Undock All"
                mnuNote_DockAll.Shortcut = Shortcut.AltLeftArrow
            Else
                If Not pnlMenuBarLeft Is Nothing Then pnlMenuBarLeft.Text = Chr(224)
                mnuNote_DockAll.Text = "Dock All"
                mnuNote_DockAll.Shortcut = Shortcut.AltRightArrow
            End If
        End Set
    End Property
    Private Property EntityGridEx() As Janus.Windows.GridEX.GridEX

        Get

            Return _EntityGridEx

        End Get

        Set(ByVal Value As Janus.Windows.GridEX.GridEX)

            _EntityGridEx = Value

        End Set

    End Property

    Private Property EntityName() As String

        Get
            Return _EntityName
        End Get

        Set(ByVal Value As String)

            _EntityName = Value

        End Set

    End Property

    Private Property EntityDescriptor() As CustomEntityDescriptor

        Get
            Return _EntityDescriptor
        End Get

        Set(ByVal Value As CustomEntityDescriptor)

            _EntityDescriptor = Value

        End Set

    End Property

    Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)

        Get
            Return _EntityManager
        End Get

        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))

            _EntityManager = Value

        End Set

    End Property

    Private Property ParentEntityItem() As CustomSubEntityGallanex

        Get
            Return _ParentEntityItem
        End Get

        Set(ByVal Value As CustomSubEntityGallanex)

            _ParentEntityItem = Value

        End Set

    End Property

    Private Property ParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)

        Get
            Return _ParentEntityManager
        End Get

        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))

            _ParentEntityManager = Value

        End Set

    End Property

    Private Property ACTTable() As String

        Get
            Return _ACTTable
        End Get

        Set(ByVal Value As String)

            _ACTTable = Value

        End Set

    End Property

    ''' <summary>
    ''' Finds the top-level control named BackgroundGradient, comparing names case-insensitively. It
    ''' clears the control's Text on every read and returns Nothing when no such control exists.
    ''' Nested controls are not searched, so the gradient box must sit directly on the form.
    ''' </summary>
    Public ReadOnly Property BackgroundFillControl() As GroupBoxDotNetGallanex
        Get

            For Each cControl As Control In Controls
                If cControl.Name.ToUpper = "BackgroundGradient".ToUpper Then
                    cControl.Text = String.Empty
                    Return CType(cControl, GroupBoxDotNetGallanex)
                End If

            Next
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' Values are gradient angles in degrees that GradientMode writes to BackColorGradientAngle.
    ''' Solid uses -1.
    ''' </summary>
    Enum GradientModes
        Solid = -1
        DiaganolTop = 45
        DiaganolBottom = 135
        HorizontalTop = 90
        HorizontalBottom = 270
        VerticalLeft = 0
        VerticalRight = 180
    End Enum

    ''' <summary>
    ''' Casts the stored angle back to the enum, so an angle with no named member, such as 30, comes
    ''' back as an unnamed GradientModes value. Without a background control the getter reports
    ''' VerticalLeft (0) and the setter does nothing.
    ''' </summary>
    Public Property GradientMode() As GradientModes
        Get
            If Not BackgroundFillControl Is Nothing Then
                Return CType(BackgroundFillControl.Style.BackColorGradientAngle, GradientModes)
            Else
                Return GradientModes.VerticalLeft
            End If
        End Get
        Set(ByVal value As GradientModes)
            If Not BackgroundFillControl Is Nothing Then
                BackgroundFillControl.Style.BackColorGradientAngle = CInt(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Color1 fills the gradient's start and the note text box. Color2 fills the gradient's end and
    ''' every menu bar and top resize panel, so the bar matches the far side of the gradient.
    ''' Nothing happens unless BackgroundGradient exists.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Color, ByVal Color2 As Color)

        If Not BackgroundFillControl Is Nothing Then

            BackgroundFillControl.Style.BackColor = Color1
            BackgroundFillControl.Style.BackColor2 = Color2

            Dim pnlMenuBar As Control = Nothing

            ' Each panel is looked up by name on every call, and a missing one is skipped, so
            ' layouts without some panels still recolour what they have.
            pnlMenuBar = ACTAPPFunctions.FindControlByName("pnlMenuBar", Me)
            If Not pnlMenuBar Is Nothing Then pnlMenuBar.BackColor = Color2
            ' Reassigning these WithEvents fields also refreshes the references that isDocked and
            ' the tooltip handlers use later.
            ResizeMeButton_Top = CType(ACTAPPFunctions.FindControlByName("pnlresize_Top", Me), PanelGallanex)
            If Not ResizeMeButton_Top Is Nothing Then
                ResizeMeButton_Top.BackColor = Color2
            End If
            pnlMenuBarCenter = CType(ACTAPPFunctions.FindControlByName("pnlMenuBarFill", Me), PanelGallanex)
            If Not pnlMenuBarCenter Is Nothing Then pnlMenuBarCenter.BackColor = Color2
            pnlMenuBarLeft = CType(ACTAPPFunctions.FindControlByName("pnlMenuBarLeft", Me), PanelGallanex)
            If Not pnlMenuBarLeft Is Nothing Then pnlMenuBarLeft.BackColor = Color2
            pnlMenuBarRight = CType(ACTAPPFunctions.FindControlByName("pnlMenuBarRight", Me), PanelGallanex)
            If Not pnlMenuBarRight Is Nothing Then pnlMenuBarRight.BackColor = Color2
            ' A control named Note_NoDrag must be a RichTextBoxGallanex. Any other type makes the
            ' cast throw to the caller.
            If Not ACTAPPFunctions.FindControlByName("Note_NoDrag", Me) Is Nothing Then CType(ACTAPPFunctions.FindControlByName("Note_NoDrag", Me), RichTextBoxGallanex).BorderStyle = BorderStyle.None
            If Not ACTAPPFunctions.FindControlByName("Note_NoDrag", Me) Is Nothing Then ACTAPPFunctions.FindControlByName("Note_NoDrag", Me).BackColor = Color1
        End If

    End Sub
    ''' <summary>
    ''' Each Integer is read as a packed ARGB value by Color.FromArgb, so the alpha must be in the
    ''' top byte.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Integer, ByVal Color2 As Integer)
        BackColorGradient(Drawing.Color.FromArgb(Color1), Drawing.Color.FromArgb(Color2))
    End Sub

    ''' <summary>
    ''' Returns Color.Empty, the default Color, when there is no background control. BackColor2
    ''' behaves the same way.
    ''' </summary>
    Public Function BackColor1() As Color

        If Not BackgroundFillControl Is Nothing Then
            Return BackgroundFillControl.Style.BackColor
        End If

    End Function

    Public Function BackColor2() As Color

        If Not BackgroundFillControl Is Nothing Then
            Return BackgroundFillControl.Style.BackColor2
        End If

    End Function

#End Region

#Region " Events Sub routines "
    ''' <summary>
    ''' Losing activation saves the current record, so switching to another window persists edits
    ''' without an explicit Save. The save's result is ignored, and a failed save does not keep
    ''' focus.
    ''' </summary>
    Private Sub frmDeactivate(ByVal sender As Object, ByVal e As System.EventArgs)

        SetButtonVisibleState(False)
        If Not Me.EntityBindingSource.Current Is Nothing Then
            SaveChanges()
        End If
        isActive = False
        ' Clearing both flags means a mouse button released while another window has focus cannot
        ' leave the note following the cursor when it is next activated.
        resizing = False
        dragging = False

    End Sub

    Private Sub frmActivated(ByVal sender As Object, ByVal e As System.EventArgs)

        SetButtonVisibleState(True)

        isActive = True

    End Sub

    Private Sub pnlMenuBar_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

        SetButtonVisibleState(True)

    End Sub

    ''' <summary>
    ''' While the form is active the buttons stay visible even after the pointer leaves the bar.
    ''' </summary>
    Private Sub pnlMenuBar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        If isActive = False Then
            SetButtonVisibleState(False)
        End If

    End Sub

    Private Sub SetButtonVisibleState(ByVal VisState As Boolean)
        Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Binds the chrome to behaviour by control name: the left panel toggles docking, the right
    ''' panel closes the note, the centre panel opens the menu, and four edge panels plus a corner
    ''' label resize. AddHandler runs on each call, so calling AddSkin twice would double every
    ''' handler, and ShowEntity calls it every time.
    ''' </summary>
    Private Sub AddSkin()
        Try
            pnlMenuBarLeft = CType(ACTAPPFunctions.FindControlByName("pnlMenuBarLeft", Me), PanelGallanex)
            If Not pnlMenuBarLeft Is Nothing Then
                AddHandler pnlMenuBarLeft.MouseHover, AddressOf pnlMenuBar_MouseHover
                AddHandler pnlMenuBarLeft.MouseLeave, AddressOf pnlMenuBar_MouseLeave
                ' The left panel gets two MouseHover handlers: one shows the buttons and one shows
                ' the dock tooltip.
                AddHandler pnlMenuBarLeft.Click, AddressOf lblSlideButton_Click
                AddHandler pnlMenuBarLeft.MouseHover, AddressOf pnlMenuBarLeft_Tooltip_MouseHover
            End If

            pnlMenuBarCenter = CType(ACTAPPFunctions.FindControlByName("pnlMenuBarFill", Me), PanelGallanex)
            If Not pnlMenuBarCenter Is Nothing Then
                AddHandler pnlMenuBarCenter.MouseHover, AddressOf pnlMenuBar_MouseHover
                AddHandler pnlMenuBarCenter.MouseLeave, AddressOf pnlMenuBar_MouseLeave
                AddHandler pnlMenuBarCenter.MouseHover, AddressOf pnlMenuBarCenter_Tooltip_MouseHover
            End If

            pnlMenuBarRight = CType(ACTAPPFunctions.FindControlByName("pnlMenuBarRight", Me), PanelGallanex)
            If Not pnlMenuBarRight Is Nothing Then
                AddHandler pnlMenuBarRight.MouseHover, AddressOf pnlMenuBar_MouseHover
                AddHandler pnlMenuBarRight.MouseLeave, AddressOf pnlMenuBar_MouseLeave
                ' A click on the right panel goes straight to lblClose_Click, which closes the
                ' form with whatever DialogResult is current.
                AddHandler pnlMenuBarRight.Click, AddressOf lblClose_Click
                AddHandler pnlMenuBarRight.MouseHover, AddressOf pnlMenuBarRight_Tooltip_MouseHover
            End If
            ' The resize grip's image is swapped for one from smallImageList by key, and
            ' BringToFront keeps it above the note text so it can be grabbed.
            ResizeMeButton = CType(ACTAPPFunctions.FindControlByName("ResizeMeButton", Me), System.Windows.Forms.Label)
            If Not ResizeMeButton Is Nothing Then
                ResizeMeButton.Image = Nothing
                ResizeMeButton.ImageList = smallImageList
                ResizeMeButton.ImageKey = "SmartNote_Resize7.bmp"
                ResizeMeButton.BringToFront()
                AddHandler ResizeMeButton.MouseDown, AddressOf lblResizer_MouseDown
                AddHandler ResizeMeButton.MouseUp, AddressOf lblResizer_MouseUp
                AddHandler ResizeMeButton.MouseMove, AddressOf lblResizer_MouseMove
            End If
            ResizeMeButton_Top = CType(ACTAPPFunctions.FindControlByName("pnlresize_Top", Me), PanelGallanex)
            If Not ResizeMeButton_Top Is Nothing Then
                AddHandler ResizeMeButton_Top.MouseDown, AddressOf ResizeMeButton_Top_MouseDown
                AddHandler ResizeMeButton_Top.MouseUp, AddressOf ResizeMeButton_Top_MouseUp
                AddHandler ResizeMeButton_Top.MouseMove, AddressOf ResizeMeButton_Top_MouseMove
            End If
            ResizeMeButton_Bottom = CType(ACTAPPFunctions.FindControlByName("pnlresize_Bottom", Me), PanelGallanex)
            If Not ResizeMeButton_Bottom Is Nothing Then
                AddHandler ResizeMeButton_Bottom.MouseDown, AddressOf ResizeMeButton_Bottom_MouseDown
                AddHandler ResizeMeButton_Bottom.MouseUp, AddressOf ResizeMeButton_Bottom_MouseUp
                AddHandler ResizeMeButton_Bottom.MouseMove, AddressOf ResizeMeButton_Bottom_MouseMove
            End If
            ResizeMeButton_Left = CType(ACTAPPFunctions.FindControlByName("pnlresize_Left", Me), PanelGallanex)
            If Not ResizeMeButton_Left Is Nothing Then
                AddHandler ResizeMeButton_Left.MouseDown, AddressOf ResizeMeButton_Left_MouseDown
                AddHandler ResizeMeButton_Left.MouseUp, AddressOf ResizeMeButton_Left_MouseUp
                AddHandler ResizeMeButton_Left.MouseMove, AddressOf ResizeMeButton_Left_MouseMove
            End If
            ResizeMeButton_Right = CType(ACTAPPFunctions.FindControlByName("pnlresize_Right", Me), PanelGallanex)
            If Not ResizeMeButton_Right Is Nothing Then
                AddHandler ResizeMeButton_Right.MouseDown, AddressOf ResizeMeButton_Right_MouseDown
                AddHandler ResizeMeButton_Right.MouseUp, AddressOf ResizeMeButton_Right_MouseUp
                AddHandler ResizeMeButton_Right.MouseMove, AddressOf ResizeMeButton_Right_MouseMove
            End If

            ' Set last so the setter can draw the undocked glyph on pnlMenuBarLeft, which was
            ' assigned just above.
            isDocked = False

        Catch ex As Exception
            LogError.Write(ex, "AddSkin")
        End Try
    End Sub

    ''' <summary>
    ''' Wires the skin and shows the form modelessly, owned by the host application when one is set.
    ''' Failures in AddSkin are swallowed so a missing skin never blocks the note.
    ''' </summary>
    Public Function ShowEntity() As DialogResult

        Try

            AddSkin()

        Catch ex As Exception
        End Try

        ' Show returns at once, so no edit outcome exists at this point. The function ends with
        ' Cancel on every path.
        Try

            If Not HostApplication Is Nothing Then
                Me.Show(CType(HostApplication, Form))
            Else
                Me.Show()
            End If

        Catch exFormatException As System.FormatException
            ' A FormatException while showing comes from data binding. On Yes, bindings are
            ' cleared on top-level controls only and the form is shown again empty. Controls
            ' nested in containers keep their bindings.
            If MessageBox.Show(exFormatException.Message + ControlChars.Cr + ControlChars.Cr + "You can make changes in the designer to correct this issue." + ControlChars.Cr + ControlChars.Cr + "Load the form without data?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next
                Try
                    Show()
                Catch ex2 As Exception
                    LogError.Write(ex2, "ShowEntity:System.FormatException")
                End Try
                Return System.Windows.Forms.DialogResult.Cancel
            End If
        Catch exOutOfMemoryException As System.OutOfMemoryException
            ' Unlike the other branches, this one shows a message and reaches the final Return
            ' Cancel without logging.
            MessageBox.Show(exOutOfMemoryException.Message + ControlChars.Cr + ControlChars.Cr + "Please check all notes and memo fields for too many pictures or lengthy text.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            Return System.Windows.Forms.DialogResult.Cancel
        End Try

        Return System.Windows.Forms.DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Modal version of ShowEntity: on success it returns the form's own DialogResult, such as OK
    ''' after Save &amp; Close or Ignore after a delete. It does not call AddSkin, so the skin
    ''' panels get no handlers on this path.
    ''' </summary>
    Public Function ShowEntityDialog() As DialogResult
        Try
            If Not HostApplication Is Nothing Then
                Return Me.ShowDialog(CType(HostApplication, Form))
            Else
                Return Me.ShowDialog()
            End If
        Catch exFormatException As System.FormatException
            If MessageBox.Show(exFormatException.Message + ControlChars.Cr + ControlChars.Cr + "You can make changes in the designer to correct this issue." + ControlChars.Cr + ControlChars.Cr + "Load the form without data?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next
                Try
                    ShowDialog()
                Catch ex2 As Exception
                    LogError.Write(ex2, "ShowEntityDialog:System.FormatException")
                End Try
                Return System.Windows.Forms.DialogResult.Cancel
            End If
        Catch exOutOfMemoryException As System.OutOfMemoryException
            MessageBox.Show(exOutOfMemoryException.Message + ControlChars.Cr + ControlChars.Cr + "Please check all notes and memo fields for too many pictures or lengthy text.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return System.Windows.Forms.DialogResult.Cancel
        End Try
        Return System.Windows.Forms.DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Decides whether closing may go ahead from the DialogResult state. Abort keeps the form open,
    ''' Cancel and Ignore close without saving, and any other value closes only if SaveChanges
    ''' succeeds. FormClose is raised only when the close goes ahead.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Try
            ' Abort is what FormClosing sets when the user declines to cancel changes, so this
            ' handler keeps the form open to match.
            If Me.DialogResult() = DialogResult.Abort Then
                e.Cancel = True
                Exit Sub
            End If

            ' Cancel closes without saving. Any confirmation prompt belongs to FormClosing.
            If Me.DialogResult() = DialogResult.Cancel Then
                e.Cancel = False

                RaiseEvent FormClose(Me, New System.EventArgs)

            ElseIf Me.DialogResult() = DialogResult.Ignore Then
                ' Ignore is set after a delete, so the removed record is not saved again on the
                ' way out.
                RaiseEvent FormClose(Me, New System.EventArgs)

            ElseIf SaveChanges() = True Then
                e.Cancel = False
                RaiseEvent FormClose(Me, New System.EventArgs)
            Else
                ' A failed or vetoed save keeps the note open so the user can correct the record.
                e.Cancel = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation before a Cancel close. Yes keeps Cancel and raises
    ''' CustomSubEntityCancel with the current record. No cancels the close and switches
    ''' DialogResult to Abort, which the other closing handler and the Validated math handler both
    ''' treat as stop.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim cEventArgs As CustomEntityItemEventArgs
        If Me.DialogResult() = DialogResult.Cancel Then
            If MessageBox.Show("Are you sure you want to cancel changes?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                e.Cancel = False
                Me.DialogResult() = DialogResult.Cancel

                cEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, CType(Nothing, Preferences_View))
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, cEventArgs)
                Exit Sub
            Else
                e.Cancel = True
                Me.DialogResult() = DialogResult.Abort
                Exit Sub
            End If
        End If

    End Sub

#End Region

#Region " Binding Functions "

    ''' <summary>
    ''' Binds the whole form once. The flag is set before the walk, so an exception partway through
    ''' still leaves later calls as no-ops.
    ''' </summary>
    Public Sub SetBinding()

        Try

            If BindingsControlsCompleted = True Then Exit Sub

            BindingsControlsCompleted = True

            For Each cControl As Control In Me.Controls

                BindControl(cControl)

            Next

        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try

    End Sub

    ''' <summary>
    ''' Processes one control and then its children. It passes host context into any same-named
    ''' public properties found through TypeDescriptor, reads the designer-set ACTField, ACTBindable
    ''' and ACTPropertyName values, and adds a data binding to EntityBindingSource when the field
    ''' exists on this entity. For example, ACTField "Amount", ACTBindable True and ACTPropertyName
    ''' "Value" produce Binding("Value", EntityBindingSource, "Amount").
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)
        Dim sACTBindable As String
        Dim sACTField As String
        Dim sPropertyName As String
        Dim EntityFieldDescriptor As CustomEntityFieldDescriptor
        Try

            'THIS IS A CATCH ALL
            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
            ' Every control gets both Validated handlers, bound or not. CalculateMathFunctions
            ' ignores senders without an ACTField property.
            AddHandler cControl.Validated, AddressOf cControl_Validated

            ' Properties are matched by name only, so any control exposing a property called
            ' HostFramework, EntityManager and so on receives this form's value, whatever the
            ' control type.
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostFramework") Is Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, Me.HostFramework)
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostApplication") Is Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, Me.HostApplication)
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityManager") Is Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, Me.ParentEntityManager)
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityItem") Is Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, Me.ParentEntityItem)

            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource") Is Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, Me.EntityBindingSource)
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityDescriptor") Is Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, Me.EntityDescriptor)
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityManager") Is Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, Me.EntityManager)
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityName") Is Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, Me.EntityName)

            ' Defaults apply when a property is absent: no field name, ACTBindable "False" (the
            ' text CStr(False) gives, later read back with CBool), and a binding target of Text.
            sACTField = String.Empty
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTField") Is Nothing Then
                sACTField = CStr(System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl))
            End If
            sACTBindable = CStr(False)
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTBindable") Is Nothing Then
                sACTBindable = CStr(System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl))
            End If
            sPropertyName = "Text"
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTPropertyName") Is Nothing Then
                sPropertyName = CStr(System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl))
            End If
            ' Creator, editor and manager user-name fields are never bound, whatever ACTBindable
            ' says. The alias is compared case-insensitively.
            If Not sACTField Is Nothing AndAlso (sACTField.ToString.ToUpper = "CREATEUSERNAME" Or sACTField.ToString.ToUpper = "EDITUSERNAME" Or sACTField.ToString.ToUpper = "MANAGERUSERNAME") Then sACTBindable = CStr(False)

            If Not sACTField Is Nothing Then

                ' Looks up the field by its alias on this entity's manager. The result decides
                ' both the disabled state and whether a binding is added.
                EntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sACTField, EntityManager)

                If Not EntityFieldDescriptor Is Nothing Then

                    ' A read-only field disables its control, except LabelDataGallanex.
                    If EntityFieldDescriptor.IsReadOnly Then
                        If Not TypeOf cControl Is Gallanex.Common.Classes.CustomControls.LabelDataGallanex Then
                            CObj(cControl).Enabled = False
                        End If
                    End If
                ElseIf sACTField <> String.Empty AndAlso CBool(sACTBindable) = True AndAlso Not TypeOf cControl Is Gallanex.Common.Classes.CustomControls.LabelDataGallanex Then
                    ' A control marked bindable whose alias is not on this entity is disabled,
                    ' except LabelDataGallanex.
                    CObj(cControl).Enabled = False
                End If

                ' A binding needs all three: ACTBindable true, a non-empty target property and a
                ' field that exists on the entity. The And operators evaluate every part.
                If CBool(sACTBindable) And sPropertyName <> String.Empty And Not EntityFieldDescriptor Is Nothing Then

                    ' A control that already has any binding is left alone, which keeps a second
                    ' walk from adding a duplicate.
                    If cControl.DataBindings.Count = 0 Then

                        cControl.DataBindings.Add(New Binding(sPropertyName, Me.EntityBindingSource(), sACTField))

                    End If

                End If

            End If

            ' Children are bound in the same pass, so controls inside panels and group boxes are
            ' covered too. An exception in one control's catch does not stop its siblings.
            If cControl.HasChildren Then
                For Each SubControl As Control In cControl.Controls
                    BindControl(SubControl)
                Next
            End If

        Catch exMutableConditionNotFound As Act.Framework.MutableEntities.MutableEntityMetaDataArgumentException
            ' Controls without a ReadOnly property are left as they are.
            If Not System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ReadOnly") Is Nothing Then System.ComponentModel.TypeDescriptor.GetProperties(cControl)("ReadOnly").SetValue(cControl, False)
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try

    End Sub

#End Region

#Region " Events - Main Window "

    Private Sub _EntityBindingSource_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) Handles _EntityBindingSource.DataError

        Dim strDebug As String = "D"

    End Sub

    Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.DataMemberChanged

        Dim strDebug As String = "D"

    End Sub

    ''' <summary>
    ''' Re-raised as the shared CurrentSubItemChanged event with the new current record as sender.
    ''' Navigation and ResetItem both lead here.
    ''' </summary>
    Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _EntityBindingSource.CurrentItemChanged
        Dim cEventArgs As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, CType(Nothing, Preferences_View))
        RaiseEvent CurrentSubItemChanged(EntityBindingSource.Current, cEventArgs)
    End Sub

    ''' <summary>
    ''' Public because BindControl attaches it to every control's Validated event. The sender is the
    ''' validated control, not the record.
    ''' </summary>
    Public Sub cControl_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim cEventArgs As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, CType(Nothing, Preferences_View))
        RaiseEvent CurrentFieldValidating(sender, cEventArgs)
    End Sub

    ''' <summary>
    ''' The lUpdate argument is ignored. This public entry point runs the same private save as the
    ''' form's own buttons.
    ''' </summary>
    Public Function SaveChanges(ByVal lUpdate As Boolean) As Boolean

        Return SaveChanges()

    End Function
    ''' <summary>
    ''' Saves the current record and reports success. It refuses an empty list and a record with no
    ''' contact, company, group or opportunity attached, runs form validation, lets BeforeSave
    ''' subscribers veto, calls Update, raises Save and clears the dirty flag. Any other failure
    ''' returns False.
    ''' </summary>
    Private Function SaveChanges() As Boolean

        Try
            If Me.EntityBindingSource.Current Is Nothing Then
                Return False
            End If

            ' Current is typed as Object, so these calls are late-bound. A record type without
            ' these methods throws, and the catch below turns that into False.
            If Me.EntityBindingSource.Current.GetContacts() Is Nothing _
            And Me.EntityBindingSource.Current.GetCompanies() Is Nothing _
            And Me.EntityBindingSource.Current.GetGroups() Is Nothing _
            And Me.EntityBindingSource.Current.GetOpportunities() Is Nothing Then
                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If


            ' Validate fires the active control's Validating and Validated events, which also runs
            ' the math handlers. A False result skips straight to the final Return False.
            If Me.Validate = True Then

                Dim cEventArgs As New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, CType(Nothing, Preferences_View))
                ' Subscribers receive the same args object, so a Cancel set by any of them is seen
                ' on the next line.
                RaiseEvent CustomSubEntityBeforeSave(EntityBindingSource.Current, cEventArgs)
                If Not cEventArgs.Cancel Then

                    ' With DialogResult at Cancel the record is not written, yet Save is still
                    ' raised and the dirty flag is still cleared.
                    If Me.DialogResult() <> System.Windows.Forms.DialogResult.Cancel Then
                        EntityBindingSource.Current.Update()
                    End If

                    RaiseEvent CustomSubEntitySave(EntityBindingSource.Current, cEventArgs)

                    isDirty(EntityBindingSource.Current) = False

                    Return True
                Else
                    ' A veto leaves the record marked dirty, which raises CustomSubEntityIsDirty
                    ' again.
                    isDirty(EntityBindingSource.Current) = True
                    Return False
                End If


            End If

        Catch exOutOfMemoryException As System.OutOfMemoryException
            MessageBox.Show(exOutOfMemoryException.Message + ControlChars.Cr + ControlChars.Cr + "Please check all notes and memo fields for too many pictures or lengthy text.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "SaveChanges")
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Shared helper that marks every control bound to the named data member with an error message.
    ''' BindingMember is compared as an exact, case-sensitive string, and every match gets the same
    ''' message.
    ''' </summary>
    Public Shared Sub BindErrorToControl(ByVal pBindingBase As BindingManagerBase, ByVal pErrorProvider As ErrorProvider, ByVal pstrDataSourcePropertyName As String, ByVal pstrErrorMessage As String)
        Try
            Dim cBinding As Binding
            Dim bindingMemInfo As BindingMemberInfo

            For Each cBinding In pBindingBase.Bindings
                bindingMemInfo = cBinding.BindingMemberInfo
                If bindingMemInfo.BindingMember = pstrDataSourcePropertyName Then
                    pErrorProvider.SetError(cBinding.Control, pstrErrorMessage)
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "BindErrorToControl")
        End Try
    End Sub

    ''' <summary>
    ''' ResetCurrentItem makes bound controls re-read the current record, which is needed after a
    ''' value is changed outside the bindings.
    ''' </summary>
    Public Sub RefreshUI()
        Try
            EntityBindingSource.ResetCurrentItem()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " NavBar Add/Remove "

    Public Sub NavBarAdd()
        Try

        Catch ex As System.Exception

            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarAdd")

        End Try

    End Sub

    Public Sub NavBarRemove()
        Try

        Catch ex As System.Exception

            LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarRemove")

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Opens the layout designer for this entity's layout file as a modal dialog while the note is
    ''' hidden. It then closes the note with Cancel so the closing handler skips saving, since a
    ''' reopened note is needed to see the new layout.
    ''' </summary>
    Private Sub OpenDesigner()


        Try
            Dim EntityName As String = Nothing

            NavBarRemove()

            EntityName = GetEntityName()
            ' The descriptor is fetched again from the host framework by entity name rather than
            ' reusing EntityDescriptor.
            Dim sForm As Gallanex.UI.Designer.DesignerShell = New Gallanex.UI.Designer.DesignerShell(DLYLayoutFileName, Me, EntityName, HostFramework, CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), False, False)
            Me.Hide()
            Try
                sForm.ShowDialog()
            Catch ex As System.IO.FileLoadException
                ' Only a failure whose message starts with the 31-character text "Could not load
                ' file or assembly" takes the copy path. Any other load failure is just logged.
                If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
                    ' The source is the runtime folder for the version that defines the exception
                    ' type, plus the failed assembly's simple name. The target is the Plugins
                    ' folder under the host's start-up path. The copy happens only if the source
                    ' exists, the target does not, and the user agrees.
                    Dim sCopyFrom As String = "C:\Windows\Microsoft.NET\Framework\" + ex.GetType.Assembly.ImageRuntimeVersion + "\" + New System.Reflection.AssemblyName(ex.FileName).Name + ".dll"
                    Dim sCopyTo As String = Application.StartupPath + "\Plugins\" + New System.Reflection.AssemblyName(ex.FileName).Name + ".dll"
                    If System.IO.File.Exists(sCopyFrom) Then
                        If Not System.IO.File.Exists(sCopyTo) Then
                            If MessageBox.Show("ERROR: Could not load file or assembly: " + ex.FileName + ControlChars.Cr + "Microsoft framework files access was denied." + ControlChars.Cr + ControlChars.Cr + "Do you want to correct this other plug-ins behavior?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                System.IO.File.Copy(sCopyFrom, sCopyTo)
                                If System.IO.File.Exists(sCopyTo) Then
                                    MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." + ControlChars.Cr + ControlChars.Cr + "Please restart ACT!.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    End If
                Else
                    LogError.Write(ex, ex.Message)
                End If

            Catch ex2 As Exception
                LogError.Write(ex2, "ToolKitDesigner")
            End Try

            ' Reached whether or not the designer threw, so the hidden note is always closed
            ' afterwards.
            Me.DialogResult() = DialogResult.Cancel
            Me.Close()


        Catch ex As System.Exception

            LogError.Write(ex, "ToolKitDesigner")

        End Try


    End Sub

    ''' <summary>
    ''' Refreshes the navigation bar for the current record and enables Open Parent only when the
    ''' record has both a ParentEntityID and a ParentEntityName. Errors are swallowed, so a missing
    ''' descriptor leaves both menu items as they were.
    ''' </summary>
    Private Sub UpdateNavBar()
        Dim ParentEntityID, ParentEntityName As String
        Dim cControl As Control
        Try

            cControl = ACTAPPFunctions.FindControlByName("BackgroundGradient", Me)
            If Not cControl Is Nothing Then cControl.Text = String.Empty

            ' Preferences_Entity must be set before this runs. A Nothing value throws here, and
            ' the empty catch hides it.
            usrPanelNavBar.UpdateNavBar(EntityBindingSource, Preferences_Entity.PreferenceFolderShared, String.Empty)

            ParentEntityID = String.Empty
            ParentEntityName = String.Empty

            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(Me.EntityBindingSource.Current).ToString()
            End If

            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                ParentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(Me.EntityBindingSource.Current))
            End If
            ' Either value missing disables both Open Parent items. For example, an ID with an
            ' empty name still disables them.
            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If

        Catch ex As System.Exception

        End Try

    End Sub

    ''' <summary>
    ''' Saves, clears top-level bindings so controls cannot push stale values back while the form is
    ''' torn down, then closes with OK. The closing handler sees OK and calls SaveChanges once more.
    ''' </summary>
    Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
        Try
            If SaveChanges() = True Then
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next
                Me.DialogResult() = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnOK_Click")
        End Try
    End Sub

    ''' <summary>
    ''' A failed save is turned into an exception only so the catch logs it. The user sees any
    ''' message SaveChanges itself showed.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnSaveClick
        Try
            If SaveChanges() = True Then
            Else
                Throw New Exception("Error: Could not save at this time.")
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnSave_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Each navigation button saves first and moves only on success, so an invalid or vetoed record
    ''' pins the position. UpdateNavBar then reflects the new record.
    ''' </summary>
    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnFirstClick
        Try

            If SaveChanges() = True Then
                EntityBindingSource.MoveFirst()
                UpdateNavBar()
            End If

        Catch ex As System.Exception

            LogError.Write(ex, "btnFirst_Click")

        End Try

    End Sub

    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnBackClick
        Try
            If SaveChanges() = True Then
                EntityBindingSource.MovePrevious()
                UpdateNavBar()
            End If
        Catch ex As System.Exception

            LogError.Write(ex, "btnBack_Click")

        End Try

    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNextClick
        Try
            If SaveChanges() = True Then
                EntityBindingSource.MoveNext()
                UpdateNavBar()
            End If
        Catch ex As System.Exception

            LogError.Write(ex, "btnNext_Click")

        End Try

    End Sub

    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnLastClick
        Try
            If SaveChanges() = True Then
                EntityBindingSource.MoveLast()
                UpdateNavBar()
            End If

        Catch ex As System.Exception

            LogError.Write(ex, "btnLast_Click")

        End Try

    End Sub

    ''' <summary>
    ''' The record is removed from the binding source, not deleted from the database here. Listeners
    ''' to CustomSubEntityDelete receive the removed item.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnDeleteClick

        Try
            If MessageBox.Show("Are you sure you want to delete?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' The deleted record is kept before Remove and passed with CustomSubEntityDelete.
                Dim DeletedItem As Object = EntityBindingSource.Current
                EntityBindingSource.Remove(DeletedItem)
                Dim cEventArgs As New CustomEntityItemEventArgs(DeletedItem, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, CType(Nothing, Preferences_View))
                RaiseEvent CustomSubEntityDelete(DeletedItem, cEventArgs)
                ' Ignore makes the closing handler close without saving, since there is no current
                ' record left to save.
                Me.DialogResult() = DialogResult.Ignore
                Me.Close()
            End If

        Catch ex As System.Exception

            LogError.Write(ex, "btnDelete_Click")

        End Try

    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try

            MessageBox.Show("Not implemented at this time. Please right-click on the list and select 'New' from the pop-up menu.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As System.Exception

            LogError.Write(ex, "btnNew_Click")

        End Try

    End Sub
    ''' <summary>
    ''' Runs the full formula pass, then saves. The confirmation only appears if the save succeeded.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try
            CalculateMathFunctions()
            If SaveChanges() = True Then
                UpdateNavBar()
                MessageBox.Show("Math formulas were recalculated and applied to this record.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As System.Exception

            LogError.Write(ex, "btnMath_Click")

        End Try

    End Sub

    ''' <summary>
    ''' Closing with Cancel triggers FormClosing's confirmation prompt. Declining it turns the
    ''' result into Abort and keeps the note open.
    ''' </summary>
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            Me.DialogResult() = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception

            LogError.Write(ex, "uiBtnCancel_Click")

        End Try

    End Sub

    ''' <summary>
    ''' Prints either through the document-engine dialog or, in quick mode, as a preview image of
    ''' the form. Both flags come from network preferences stored as text, and only the exact text
    ''' "TRUE" turns them on.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try

            Dim UseQuickMode As Boolean = False
            Dim Landscape As Boolean = False

            Try
                ' A missing preference is written back as "FALSE", so the preference store ends up
                ' holding both keys after the first print. Failures here leave both flags False.
                If PreferencesNetwork.GetValue("QuickPrintButton") = String.Empty Then
                    PreferencesNetwork.SetValue("QuickPrintButton", "FALSE")
                End If
                UseQuickMode = CBool(IIf(PreferencesNetwork.GetValue("QuickPrintButton") = "TRUE", True, False))

                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then
                    PreferencesNetwork.SetValue("QuickPrintLandscape", "FALSE")
                End If
                Landscape = CBool(IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False))

            Catch ex As Exception
            End Try

            If UseQuickMode = False Then

                Dim EntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim GridRow As System.Data.DataRow
                Dim SelectedContact As Act.Framework.Contacts.Contact = Nothing
                Dim SelectedCompany As Act.Framework.Companies.Company = Nothing
                Dim SelectedGroup As Act.Framework.Groups.Group = Nothing

                Dim ContactList As Act.Framework.Contacts.ContactList = Nothing
                Dim CompanyList As Act.Framework.Companies.CompanyList = Nothing
                Dim GroupList As Act.Framework.Groups.GroupList = Nothing

                ' Only the first attached contact, company and group are passed. Empty or Nothing
                ' lists pass Nothing.
                ContactList = Me.EntityBindingSource.Current.GetContacts()
                CompanyList = Me.EntityBindingSource.Current.GetCompanies()
                GroupList = Me.EntityBindingSource.Current.GetGroups()

                If Not ContactList Is Nothing AndAlso ContactList.Count > 0 Then
                    SelectedContact = ContactList(0)
                End If

                If Not CompanyList Is Nothing AndAlso CompanyList.Count > 0 Then
                    SelectedCompany = CompanyList(0)
                End If

                If Not GroupList Is Nothing AndAlso GroupList.Count > 0 Then
                    SelectedGroup = GroupList(0)
                End If

                GridRow = Nothing

                ' The grid's current row is passed when a grid was supplied. A grid with no
                ' current row leaves GridRow as Nothing.
                If Not Me.EntityGridEx Is Nothing Then
                    Try
                        GridRow = CType(Me.EntityGridEx.GetRow.DataRow.Row, System.Data.DataRow)
                    Catch ex As Exception
                    End Try
                End If

                ' Opened with the custom sub-entity table identifier, the sender's text as the
                ' source, and no list, activity or opportunity. The trailing zeros are passed as
                ' given.
                Dim ss As New Gallanex.Common.DocEngine.frmDialogPrintEntity(CType(Me.HostApplication, Act.UI.ActApplication), Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, ACTData.ACTTableName.TBL_CUSTOMSUBENTITYTABLE, sender.ToString, GridRow, CType(Me.EntityBindingSource.Current, Object), CType(Me.EntityManager, Object), CType(Me.ParentEntityItem, Object), CType(Me.ParentEntityManager, Object), CType(EntityList, Object), CType(EntityManager, Object), CType(Nothing, Act.Framework.Activities.Activity), CType(Nothing, Act.Framework.Opportunities.Opportunity), SelectedContact, SelectedCompany, SelectedGroup, PreferencesNetwork, Preferences_Entity, 0, 0, 0)
                ss.ShowDialog()
            Else

                ' PrintForm margins are in hundredths of an inch, so 30 on each side is 0.3 inch.
                Dim pSides As New System.Drawing.Printing.Margins(30, 30, 30, 30)
                Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins = pSides
                Me.PrintForm1.PrintAction = Printing.PrintAction.PrintToPreview
                Me.PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = Landscape
                usrPanelNavBar.Visible = False
                Me.usrPanelNavBar.Visible = False

                Dim usrDesignerToolbar As Control = ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me)

                If Not usrDesignerToolbar Is Nothing Then usrDesignerToolbar.Visible = False

                Dim sBackColor As Drawing.Color = Me.BackColor
                Me.BackColor = Color.White
                ' DoEvents lets the form repaint with the toolbars hidden and a white background
                ' before the client area is captured.
                Application.DoEvents()
                Try
                    Me.PrintForm1.Print(Me, PowerPacks.Printing.PrintForm.PrintOption.ClientAreaOnly)
                Finally
                    If Not usrDesignerToolbar Is Nothing Then usrDesignerToolbar.Visible = True
                    Me.usrPanelNavBar.Visible = True
                    Me.BackColor = sBackColor
                End Try

            End If


        Catch ex As Exception

            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")

        End Try

    End Sub

    ''' <summary>
    ''' Opens the record's parent in its own edit window. The parent's entity manager is found from
    ''' ParentEntityName, and the item from ParentEntityID read as a Guid. A malformed ID throws in
    ''' the Guid constructor and is logged. An unknown GUID shows nothing.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick

        Try

            Dim ParentEntityID, ParentEntityName As String
            Dim ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Dim ParentEntityItem As CustomSubEntityGallanex

            ParentEntityID = String.Empty
            ParentEntityName = String.Empty

            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                ParentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(Me.EntityBindingSource.Current).ToString()
            End If

            If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
                ParentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(Me.EntityBindingSource.Current))
            End If

            If ParentEntityID = String.Empty Or ParentEntityName = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ParentEntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, ParentEntityName)
                ParentEntityItem = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(ParentEntityID), ParentEntityManager)

                If Not ParentEntityItem Is Nothing Then
                    CustomSubEntity.SubEntityItemEdit(Me.HostApplication, Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, ParentEntityItem, Nothing, ParentEntityManager)
                End If
            End If

        Catch ex As Exception

            LogError.Write(ex, "usrBtnOpenParent_Click")

        End Try


    End Sub

    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        OpenDesigner()
    End Sub

    ''' <summary>
    ''' Recomputes every active formula for this entity, in OrderID order, against the current
    ''' record. Each result is written before the next formula runs, so a later formula reads values
    ''' from earlier ones. Tokens look like [TABLE.FIELD]. For example, [T.PRICE] X [T.QTY] with
    ''' PRICE 10 and QTY 3 becomes 10 X 3, which GetMathResults evaluates as 10 * 3 and returns as
    ''' "30".
    ''' </summary>
    Public Sub CalculateMathFunctions()

        Dim rowsToProcess() As System.Data.DataRow = Nothing
        Dim cRow As System.Data.DataRow
        Dim txtExpression As String = String.Empty
        Dim lNeedRefresh As Boolean = False
        Dim dt As System.Data.DataSet
        Dim tempDataSet As Object
        Dim i As Integer
        Dim strOverRide As String
        Dim strOverRideField As String
        Dim OverRideflag As Boolean
        Dim objResults As Object

        Dim FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        Try

            ' The formula table comes from network preferences keyed by entity name. Only its
            ' first table is used, and an empty set ends the pass.
            dt = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
            If dt.Tables.Count = 0 Then Exit Sub
            lNeedRefresh = False
            tempDataSet = New System.Data.DataSet
            tempDataSet.Tables.Add(dt.Tables(0).Clone)
            ' An empty filter selects every row, and the OrderID sort makes it the evaluation
            ' order.
            rowsToProcess = dt.Tables(0).Select("", "OrderID")

            '''''''''''''''''========================== Default Math Functions ==========================='''''''''''''''''

            For i = 0 To rowsToProcess.Length - 1
                cRow = rowsToProcess(i)
                ' Only rows whose Active column is True are evaluated. The comparison is
                ' late-bound.
                If cRow("Active") = True Then

                    OverRideflag = False
                    ' Pre check to see if the field has any data in it...
                    ' this could be before the formula is calculated and eerror ckeck is called
                    ' the if there is data in the field, skip checking for that field...()

                    strOverRideField = cRow("OverRideField").ToString

                    strOverRide = String.Empty
                    If Not strOverRideField Is Nothing Then
                        Try
                            ' The alias is the text between the first "[" and the first "]" of
                            ' OverRideField, so "[LOCKED]" gives LOCKED. Without brackets
                            ' Substring throws, which leaves the alias empty.
                            strOverRide = strOverRideField.Substring(strOverRideField.IndexOf("[") + 1, strOverRideField.IndexOf("]") - strOverRideField.IndexOf("[") - 1)
                        Catch ex As Exception
                        End Try

                    End If
                    FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(strOverRide, EntityManager)

                    If Not FieldDescriptor Is Nothing Then
                        ' When the override field on the record is True, the formula is skipped
                        ' and its result field keeps its value. A Nothing value counts as False.
                        If FieldDescriptor.GetValue(EntityBindingSource.Current) Is Nothing Then
                            OverRideflag = False
                        Else
                            OverRideflag = CType(FieldDescriptor.GetValue(EntityBindingSource.Current), Boolean)
                        End If
                    End If

                    If OverRideflag = False Then

                        ' Uppercased so that table names and the X operator match regardless of
                        ' how the formula was typed.
                        txtExpression = cRow("Formula").ToUpper
                        ' Passed to UpdateMathFieldResults as the expression-is-good flag. Any
                        ' token that resolves to an unknown field, a company or group field, or an
                        ' empty value sets it False, and the result field is then cleared instead
                        ' of written.
                        Dim Missing_Field As Boolean = True
                        Dim C As Integer = 0

                        ' Each pass must remove the first bracketed token from txtExpression,
                        ' because the loop ends when no "[" is left, or when that token cannot
                        ' be cut out. Replace removes every
                        ' occurrence of the same token at once, so a field used twice in one
                        ' formula is looked up only once.
                        Do Until txtExpression.IndexOf("[") = -1
                            Dim Results As String = String.Empty
                            objResults = Nothing
                            Dim Field As String = String.Empty

                            Try
                                ' The text between the first brackets, minus everything up to its
                                ' first dot, is the field name. For example, [A.B.C] gives B.C.
                                Field = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001:" + " " + ex.Message + ControlChars.Cr + ControlChars.Cr + txtExpression, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Do
                            End Try

                            Try
                                Field = Field.Substring(Field.IndexOf(".") + 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_002:" + " " + ex.Message + ControlChars.Cr + ControlChars.Cr + Field, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim strTableName As String = String.Empty
                            Try
                                ' The table is everything before the token's last dot, so [A.B.C]
                                ' gives A.B. A token with no dot shows an error and keeps the
                                ' whole token as its table.
                                strTableName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                Try

                                    strTableName = strTableName.Substring(0, strTableName.LastIndexOf("."))

                                Catch ex As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004:" + " " + ex.Message + ControlChars.Cr + ControlChars.Cr + strTableName, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try

                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003:" + " " + ex.Message + ControlChars.Cr + ControlChars.Cr + strTableName, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim VariableFullName As String = String.Empty
                            Try
                                VariableFullName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004:" + " " + ex.Message + ControlChars.Cr + ControlChars.Cr + VariableFullName, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            ' Contact tokens read from the single attached contact. Company and
                            ' group tokens are replaced with empty text. Every other table is
                            ' looked up on this entity, then on another entity, then on the
                            ' parent.
                            Select Case strTableName.ToUpper
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)

                                    Dim oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(Field, Me.HostFramework)
                                    If Not oFieldDescriptor Is Nothing Then
                                        Dim oItemList As Act.Framework.Contacts.ContactList = Me.EntityBindingSource.Current.getcontacts(Nothing)
                                        Dim oItem As Act.Framework.Contacts.Contact = Nothing
                                        ' With zero contacts the token becomes "0" below. With
                                        ' more than one, a warning is shown and the token also
                                        ' becomes "0".
                                        Select Case oItemList.Count
                                            Case 0 'No Contact is selected

                                            Case 1
                                                If Not oFieldDescriptor.GetValue(oItemList(0)) Is Nothing Then
                                                    Results = Gallanex.Common.Utilities.Strings.StripNonNumeric(CStr(oFieldDescriptor.GetValue(oItemList(0))))
                                                Else
                                                    Results = "0"
                                                End If

                                            Case Else
                                                MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        End Select
                                        ' An empty or non-numeric contact value becomes "0" and
                                        ' marks the expression not good, so the result field is
                                        ' cleared.
                                        If Results = Nothing Or Results = String.Empty Then
                                            Results = "0"
                                            Missing_Field = False
                                        End If
                                    Else
                                        Missing_Field = False
                                    End If


                                    txtExpression = txtExpression.Replace("[" + VariableFullName + "]", Results)
                                ' Company and group tokens become empty text, and the cleared flag
                                ' means the result field is emptied instead of written.
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)
                                    Missing_Field = False
                                    txtExpression = txtExpression.Replace("[" + VariableFullName + "]", Results)
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                    Missing_Field = False
                                    txtExpression = txtExpression.Replace("[" + VariableFullName + "]", Results)
                                Case Else

                                    Dim Local As Boolean = False
                                    ' The field is looked up on this entity first. Only if it is
                                    ' absent there is the table name used, minus its first five
                                    ' characters, to find the field on another entity through the
                                    ' host framework.
                                    Dim FieldDescriptorL As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Field, EntityManager)
                                    If FieldDescriptorL Is Nothing AndAlso strTableName.Length >= 5 Then
                                        ' A field found this way is read from ParentEntityItem
                                        ' rather than from the current record.
                                        FieldDescriptorL = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, Field, strTableName.Substring(5))
                                        If Not FieldDescriptorL Is Nothing Then Local = True

                                    End If

                                    If Not FieldDescriptorL Is Nothing Then

                                        If Local Then
                                            ' A Nothing value becomes "0" and leaves the
                                            ' expression good, unlike an empty string, which
                                            ' clears the result below.
                                            If Not FieldDescriptorL.GetValue(ParentEntityItem) Is Nothing Then
                                                Results = CStr(FieldDescriptorL.GetValue(ParentEntityItem))
                                            Else
                                                Results = "0"
                                            End If

                                        Else
                                            If Not FieldDescriptorL.GetValue(EntityBindingSource.Current) Is Nothing Then
                                                Results = CStr(FieldDescriptorL.GetValue(EntityBindingSource.Current))
                                            Else
                                                Results = "0"
                                            End If

                                        End If

                                        If Results = Nothing Or Results = String.Empty Then
                                            Results = "0"
                                            Missing_Field = False
                                        End If
                                    Else

                                        ' A token not found on the parent entity either is removed
                                        ' from the expression, and the result field is cleared.
                                        If Not ParentEntityManager Is Nothing Then
                                            If strTableName.Length >= 5 AndAlso strTableName.Substring(5).ToUpper = ParentEntityManager.ManagedEntity.DisplayName.ToUpper Then
                                                FieldDescriptorL = CustomSubEntity.GetFieldDescriptorByAlias(Field, ParentEntityManager)
                                                If Not FieldDescriptorL Is Nothing AndAlso Not FieldDescriptorL.GetValue(ParentEntityItem) Is Nothing Then Results = CStr(FieldDescriptorL.GetValue(ParentEntityItem))
                                            End If
                                        End If
                                        If Results = Nothing Or Results = String.Empty Then Missing_Field = False
                                    End If
                                    ' Replace swaps every copy of this exact token at once, so a
                                    ' field used twice in one formula is read only once.
                                    txtExpression = txtExpression.Replace("[" + VariableFullName + "]", Results)

                            End Select
                        Loop

                        Try

                            objResults = Nothing
                            ' The evaluated result goes straight into the row's ResultField on the
                            ' current record. The refresh flag collects whether any write attempt
                            ' completed.
                            objResults = GetMathResults(cRow, txtExpression)
                            lNeedRefresh = UpdateMathFieldResults(cRow, objResults, Missing_Field) Or lNeedRefresh

                        Catch ex As Exception

                            MessageBox.Show("Error in formula." + ControlChars.Cr + ControlChars.Cr + "Formula   :    " + cRow("Formula").ToString + ControlChars.Cr + ControlChars.Cr + "Expression:    " + txtExpression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Try

                    End If 'OverRideflag = False  


                End If 'Does it want us to calculate?

            Next

            ' ResetItem at the current position makes bound controls show the newly computed
            ' values.
            If lNeedRefresh = True Then
                EntityBindingSource.ResetItem(EntityBindingSource.Position)
                lNeedRefresh = False
            End If
        Catch ex As System.Exception

            LogError.Write(ex, "CalculateMathFunctions")

        End Try

    End Sub
    ''' <summary>
    ''' Handler attached to every control's Validated event. It first runs only the formulas that
    ''' mention the field just edited, reading that field from the control instead of the record,
    ''' then runs the full pass. An early Exit Sub skips the full pass as well.
    ''' </summary>
    Public Sub CalculateMathFunctions(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Abort means FormClosing's cancel prompt was declined, and recalculation is not wanted
        ' while that close is being undone.
        If Me.DialogResult() = DialogResult.Abort Then
            Exit Sub 'We do not want bind to kick off with certain
        End If

        If EntityBindingSource.Current Is Nothing Then
            Exit Sub
        End If
        Dim ChangedField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Dim dtRow, strValue As String
        Dim rowsToProcess() As System.Data.DataRow = Nothing
        Dim cRow As System.Data.DataRow
        Dim txtExpression As String = String.Empty
        Dim lNeedRefresh As Boolean = False
        Dim dt As System.Data.DataSet
        Dim tempDataSet As Object
        Dim i As Integer
        Dim strOverRide As String
        Dim strOverRideField As String
        Dim OverRideflag As Boolean
        Dim objResults As Object
        Dim FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        Try
            strValue = String.Empty
            ' Senders without an ACTField property, such as plain layout controls, end here and
            ' never reach the full pass.
            If Not System.ComponentModel.TypeDescriptor.GetProperties(sender)("ACTField") Is Nothing Then
                strValue = CStr(System.ComponentModel.TypeDescriptor.GetProperties(sender)("ACTField").GetValue(sender))
            Else
                Exit Sub
            End If
            If strValue Is Nothing Then Exit Sub
            ChangedField = CustomSubEntity.GetFieldDescriptorByAlias(strValue, EntityManager)
            If Not ChangedField Is Nothing Then
                dtRow = ""
                ' The alias is uppercased for matching against the uppercased formula. A field
                ' with no alias falls back to its Name as stored.
                If ChangedField.Alias <> Nothing Then
                    dtRow = ChangedField.Alias.ToUpper
                Else

                    dtRow = ChangedField.Name

                End If


                dt = PreferencesNetwork.GetMathFunctionsDataSet(Me.EntityName)
                If dt.Tables.Count = 0 Then Exit Sub
                lNeedRefresh = False
                tempDataSet = New System.Data.DataSet
                tempDataSet.Tables.Add(dt.Tables(0).Clone)
                rowsToProcess = dt.Tables(0).Select("", "OrderID")

                '''''''''''''''''=============================== Default Math Functions ================================'''''''''''''''''

                For i = 0 To rowsToProcess.Length - 1
                    cRow = rowsToProcess(i)
                    If cRow("Active") = True Then

                        OverRideflag = False
                        ' Pre check to see if the field has any data in it...
                        ' this could be before the formula is calculated and eerror ckeck is called
                        ' the if there is data in the field, skip checking for that field...()

                        strOverRideField = cRow("OverRideField").ToString

                        strOverRide = String.Empty
                        If Not strOverRideField Is Nothing AndAlso strOverRideField <> String.Empty Then
                            ' An empty OverRideField means no override. Unlike the full pass, a
                            ' malformed one is not caught here. The exception ends this targeted
                            ' pass and is logged, and the full pass below still runs.
                            strOverRide = strOverRideField.Substring(strOverRideField.IndexOf("[") + 1, strOverRideField.IndexOf("]") - strOverRideField.IndexOf("[") - 1)
                        End If

                        FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(strOverRide, EntityManager)

                        If Not FieldDescriptor Is Nothing Then
                            OverRideflag = CType(FieldDescriptor.GetValue(EntityBindingSource.Current), Boolean)
                        End If


                        If OverRideflag = False Then

                            txtExpression = cRow("Formula").ToUpper

                            ' A plain substring test on "." plus the field name, so an edit to QTY
                            ' also selects a formula that names QTYMAX.
                            If txtExpression.IndexOf("." + dtRow) <> -1 Then
                                Dim Missing_Field As Boolean = True

                                Dim C As Integer = 0
                                Dim tTable As String
                                Do Until txtExpression.IndexOf("[") = -1
                                    Dim Results As String = String.Empty

                                    Dim Field As String = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                    Field = Field.Substring(Field.IndexOf(".") + 1)

                                    tTable = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                    ' Unlike the full pass, the table here is cut at the first
                                    ' dot, so [A.B.C] gives A.
                                    tTable = tTable.Substring(0, tTable.IndexOf("."))

                                    Dim VariableFullName As String = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)

                                    Select Case tTable.ToUpper
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)

                                            Dim oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(Field, Me.HostFramework)
                                            If Not oFieldDescriptor Is Nothing Then
                                                Dim oItemList As Act.Framework.Contacts.ContactList = Me.EntityBindingSource.Current.getcontacts(Nothing)
                                                Dim oItem As Act.Framework.Contacts.Contact = Nothing
                                                Select Case oItemList.Count
                                                    Case 0 'No Contact is selected

                                                    Case 1
                                                        If Not oFieldDescriptor.GetValue(oItemList(0)) Is Nothing Then
                                                            Results = Gallanex.Common.Utilities.Strings.StripNonNumeric(CStr(oFieldDescriptor.GetValue(oItemList(0))))
                                                        Else
                                                            Results = "0"
                                                        End If

                                                    Case Else
                                                        MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                                End Select
                                                If Results = Nothing Or Results = String.Empty Then
                                                    Results = "0"
                                                    Missing_Field = False
                                                End If
                                            Else
                                                Missing_Field = False
                                            End If

                                            txtExpression = txtExpression.Replace("[" + VariableFullName + "]", Results)
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)
                                            Missing_Field = False
                                            txtExpression = txtExpression.Replace("[" + VariableFullName + "]", Results)
                                        Case ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                            Missing_Field = False
                                            txtExpression = txtExpression.Replace("[" + VariableFullName + "]", Results)
                                        Case Else

                                            Dim Local As Boolean = False
                                            Dim FieldDescriptorL As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Field, EntityManager)
                                            If FieldDescriptorL Is Nothing AndAlso tTable.Length >= 5 Then

                                                ' Local is set whenever this fallback runs, even if
                                                ' it finds nothing. A Nothing result then clears the
                                                ' expression flag below.
                                                FieldDescriptorL = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, Field, tTable.Substring(5))
                                                Local = True

                                            End If

                                            If Not FieldDescriptorL Is Nothing Then
                                                ' The field that triggered validation is read from
                                                ' the sender's Value property, resolved at run time,
                                                ' instead of from the record, and StripNonNumeric is
                                                ' not applied. An empty or Nothing value becomes "0".
                                                If strValue.ToUpper = FieldDescriptorL.Alias.ToUpper Then
                                                    ' sender.value is late-bound, so a control without a
                                                    ' Value property throws, and the catch below logs
                                                    ' it.
                                                    If sender.value Is Nothing = False Then
                                                        Results = sender.value.ToString
                                                        If Results = String.Empty Then Results = "0"
                                                    Else
                                                        Results = "0"
                                                    End If
                                                Else
                                                    If Local Then
                                                        Dim ParentEntityIDField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                                                        ' The parent value is fetched by the ParentEntityID
                                                        ' stored on the record. A throwaway RichTextBox is
                                                        ' passed as the helper's last argument.
                                                        If Not ParentEntityIDField.GetValue(EntityBindingSource.Current) Is Nothing Then
                                                            Dim tempRichTextBox As New RichTextBox
                                                            Results = Gallanex.Common.Utilities.Strings.StripNonNumeric(CStr(CustomSubEntity.GetValueFromParent(Me.HostFramework, Field, tTable.Substring(5), ParentEntityIDField.GetValue(EntityBindingSource.Current).ToString, ParentEntityItem, tempRichTextBox)))
                                                        Else
                                                            Results = "0"
                                                        End If

                                                    Else
                                                        If Not FieldDescriptorL.GetValue(EntityBindingSource.Current) Is Nothing Then
                                                            ' Date values keep their text form, because
                                                            ' StripNonNumeric would destroy them. Every other
                                                            ' value is reduced to its numeric characters.
                                                            If FieldDescriptorL.GetValue(EntityBindingSource.Current).GetType().FullName = "System.DateTime" Then

                                                                Results = CStr(FieldDescriptorL.GetValue(EntityBindingSource.Current))
                                                            Else

                                                                Results = Gallanex.Common.Utilities.Strings.StripNonNumeric(CStr(FieldDescriptorL.GetValue(EntityBindingSource.Current)))
                                                            End If

                                                        Else
                                                            Results = "0"
                                                        End If
                                                    End If


                                                    ' Empty results become "0" without clearing the
                                                    ' expression flag, so unlike the full pass a blank
                                                    ' field here counts as zero.
                                                    If Results = Nothing Or Results = String.Empty Then
                                                        Results = "0"
                                                    End If
                                                End If 'Is triggering field selected

                                            Else
                                                Missing_Field = False
                                            End If
                                            txtExpression = txtExpression.Replace("[" + VariableFullName + "]", Results)

                                    End Select
                                Loop

                                Try
                                    objResults = Nothing
                                    objResults = GetMathResults(cRow, txtExpression)
                                    lNeedRefresh = UpdateMathFieldResults(cRow, objResults, Missing_Field) Or lNeedRefresh

                                Catch ex As Exception

                                    MessageBox.Show("Error in formula." + ControlChars.Cr + ControlChars.Cr + "Formula   :    " + cRow("Formula").ToString + ControlChars.Cr + ControlChars.Cr + "Expression:    " + txtExpression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                End Try
                            End If ' "." + strValue contained in formula
                        End If 'OverRideflag = False  

                    End If 'Does it want us to calculate?

                Next

                If lNeedRefresh = True Then
                    EntityBindingSource.ResetItem(EntityBindingSource.Position)
                    lNeedRefresh = False
                End If


            End If


        Catch ex As System.Exception
            LogError.Write(ex, "CalculateMathFunctions")
        End Try
        ' Runs after the targeted pass, or after its error, so formulas that depend on other
        ' results are recomputed too.
        CalculateMathFunctions()


    End Sub

    ''' <summary>
    ''' Writes a formula result into the field named by the row's ResultField, converting it to the
    ''' field's type. It returns True when a write or clear completed, even if the value was
    ''' unchanged, and False on conversion errors, unsupported types or failures. A result of
    ''' Nothing or empty text, or a not-good expression, clears the field.
    ''' </summary>
    Private Function UpdateMathFieldResults(ByVal cRow As System.Data.DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As Boolean

        Dim FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Dim ACTField, strResults As String

        Try

            ACTField = CType(cRow("ResultField"), String)
            ' ResultField is stored bracketed, so "[TOTAL]" gives the alias TOTAL. Text without
            ' brackets throws and is logged, returning False.
            ACTField = ACTField.Substring(ACTField.IndexOf("[") + 1, ACTField.IndexOf("]") - ACTField.IndexOf("[") - 1)

            FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
            If FieldDescriptor Is Nothing Then Return False 'Precaution.
            ' Types not listed fall through to Return True without any write.
            Select Case FieldDescriptor.ACTFieldType

                Case Act.Framework.Database.FieldDataType.TEXT, Act.Framework.Database.FieldDataType.TEXT128, Act.Framework.Database.FieldDataType.TEXT16, Act.Framework.Database.FieldDataType.TEXT256, Act.Framework.Database.FieldDataType.TEXT32, Act.Framework.Database.FieldDataType.TEXT64, Act.Framework.Database.FieldDataType.MEMO, Act.Framework.Database.FieldDataType.GUID

                    Try ' Updates textbox with result value. Doesn't use value off lable incase form is being closed.
                        ' In VB an empty string equals Nothing, so an empty result clears the
                        ' field just like a failed evaluation.
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            strResults = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                strResults = objResults.ToString
                            Else

                                strResults = DirectCast(objResults, String)

                            End If
                            ' Writing only when the value differs avoids marking an unchanged
                            ' record as edited.
                            If FieldDescriptor.GetValue(EntityBindingSource.Current) <> strResults Then
                                FieldDescriptor.SetValue(EntityBindingSource.Current, strResults)
                            End If

                        Else
                            FieldDescriptor.SetValue(EntityBindingSource.Current, Nothing)
                        End If

                    Catch expError As Exception

                        MessageBox.Show("Error SetValue: Could not update the results field." + ControlChars.Cr + ControlChars.Cr + "ACT Field Alias:     " + IIf(FieldDescriptor.Alias <> Nothing, FieldDescriptor.Alias, FieldDescriptor.ColumnName) + ControlChars.Cr + "ACT Field Type:      " + FieldDescriptor.ACTFieldType.ToString + ControlChars.Cr + "SQL Field Name:      " + FieldDescriptor.Name + ControlChars.Cr + ControlChars.Cr + "SetValue Type :      Value.ToString = " + objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False

                    End Try

                ' GetMathResults returns text, so dates are parsed with Convert.ToDateTime under
                ' the current culture.
                Case Act.Framework.Database.FieldDataType.DATE_, Act.Framework.Database.FieldDataType.DATETIME, Act.Framework.Database.FieldDataType.TIME, Act.Framework.Database.FieldDataType.TIMESTAMP
                    Try
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim varDate As New Date
                            If objResults.GetType().ToString = "System.String" Then
                                varDate = Convert.ToDateTime(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.DateTime" Then
                                varDate = DirectCast(objResults, Date)
                            Else
                                varDate = Convert.ToDateTime(objResults.ToString)
                            End If
                            If FieldDescriptor.GetValue(EntityBindingSource.Current) <> varDate Then
                                FieldDescriptor.SetValue(EntityBindingSource.Current, varDate)
                            End If
                        Else
                            FieldDescriptor.SetValue(EntityBindingSource.Current, Nothing)
                        End If
                    Catch expError As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + ControlChars.Cr + ControlChars.Cr + "ACT Field Alias:     " + IIf(FieldDescriptor.Alias <> Nothing, FieldDescriptor.Alias, FieldDescriptor.ColumnName) + ControlChars.Cr + "ACT Field Type:      " + FieldDescriptor.ACTFieldType.ToString + ControlChars.Cr + "SQL Field Name:      " + FieldDescriptor.Name + ControlChars.Cr + ControlChars.Cr + "SetValue Type :      Value.ToString = " + objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try


                ' For example, "12.5" becomes 12.5D through Convert.ToDecimal. Non-numeric text
                ' throws and shows the error box.
                Case Act.Framework.Database.FieldDataType.NUMBER
                    Try
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim varVaue As Decimal = 0.0
                            If objResults.GetType().ToString = "System.String" Then
                                varVaue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                varVaue = DirectCast(objResults, Decimal)
                            Else
                                varVaue = Convert.ToDecimal(objResults.ToString)
                            End If
                            If FieldDescriptor.GetValue(EntityBindingSource.Current) <> varVaue Then
                                FieldDescriptor.SetValue(EntityBindingSource.Current, varVaue)
                            End If
                        Else
                            FieldDescriptor.SetValue(EntityBindingSource.Current, Nothing)
                        End If

                    Catch expError As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + ControlChars.Cr + ControlChars.Cr + "ACT Field Alias:     " + IIf(FieldDescriptor.Alias <> Nothing, FieldDescriptor.Alias, FieldDescriptor.ColumnName) + ControlChars.Cr + "ACT Field Type:      " + FieldDescriptor.ACTFieldType.ToString + ControlChars.Cr + "SQL Field Name:      " + FieldDescriptor.Name + ControlChars.Cr + ControlChars.Cr + "SetValue Type :      Value.ToDecimal = " + objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                Case Act.Framework.Database.FieldDataType.PERCENT
                    Try
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim varVaue As Decimal = 0.0
                            If objResults.GetType().ToString = "System.String" Then
                                varVaue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                varVaue = DirectCast(objResults, Decimal)
                            Else
                                varVaue = Convert.ToDecimal(objResults.ToString)
                            End If
                            If FieldDescriptor.GetValue(EntityBindingSource.Current) <> varVaue Then
                                FieldDescriptor.SetValue(EntityBindingSource.Current, varVaue)
                            End If
                        Else
                            FieldDescriptor.SetValue(EntityBindingSource.Current, Nothing)
                        End If

                    Catch expError As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + ControlChars.Cr + ControlChars.Cr + "ACT Field Alias:     " + IIf(FieldDescriptor.Alias <> Nothing, FieldDescriptor.Alias, FieldDescriptor.ColumnName) + ControlChars.Cr + "ACT Field Type:      " + FieldDescriptor.ACTFieldType.ToString + ControlChars.Cr + "SQL Field Name:      " + FieldDescriptor.Name + ControlChars.Cr + ControlChars.Cr + "SetValue Type :      objResults.ToDecimal = " + objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Convert.ToInt32 on text rejects decimals, so a result of "7.5" fails here
                ' instead of rounding.
                Case Act.Framework.Database.FieldDataType.INTEGER
                    Try
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim varVaue As Integer = 0
                            If objResults.GetType().ToString = "System.String" Then
                                varVaue = Convert.ToInt32(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Integer" Then
                                varVaue = DirectCast(objResults, Integer)
                            Else
                                varVaue = Convert.ToInt32(objResults.ToString)
                            End If
                            If FieldDescriptor.GetValue(EntityBindingSource.Current) <> varVaue Then
                                FieldDescriptor.SetValue(EntityBindingSource.Current, varVaue)
                            End If
                        Else
                            FieldDescriptor.SetValue(EntityBindingSource.Current, Nothing)
                        End If

                    Catch expError As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + ControlChars.Cr + ControlChars.Cr + "ACT Field Alias:     " + IIf(FieldDescriptor.Alias <> Nothing, FieldDescriptor.Alias, FieldDescriptor.ColumnName) + ControlChars.Cr + "ACT Field Type:       " + FieldDescriptor.ACTFieldType.ToString + ControlChars.Cr + "SQL Field Name:      " + FieldDescriptor.Name + ControlChars.Cr + ControlChars.Cr + "SetValue Type :      Value.ToInt32 = " + objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' For example, "1" fails Boolean.TryParse, is read as decimal 1, and becomes True.
                ' "0" becomes False.
                Case Act.Framework.Database.FieldDataType.BOOLEAN
                    Try
                        If isTxtExpressionGood = True And objResults <> Nothing Then
                            Dim varVaue As Boolean = False
                            If objResults.GetType().ToString = "System.String" Then
                                ' "True" or "False" text is parsed directly; numeric text such
                                ' as "1" or "0" is read as a number, where non-zero is True.
                                varVaue = If(Boolean.TryParse(objResults.ToString, varVaue), varVaue, Convert.ToBoolean(Convert.ToDecimal(objResults.ToString)))
                            ElseIf objResults.GetType().ToString = "System.Boolean" Then
                                varVaue = DirectCast(objResults, Boolean)
                            Else
                                varVaue = Convert.ToBoolean(objResults.ToString)
                            End If
                            If FieldDescriptor.GetValue(EntityBindingSource.Current) <> varVaue Then
                                FieldDescriptor.SetValue(EntityBindingSource.Current, varVaue)
                            End If
                        Else
                            FieldDescriptor.SetValue(EntityBindingSource.Current, Nothing)
                        End If

                    Catch expError As Exception
                        MessageBox.Show("Error SetValue: Could not update the results field." + ControlChars.Cr + ControlChars.Cr + "ACT Field Alias:     " + IIf(FieldDescriptor.Alias <> Nothing, FieldDescriptor.Alias, FieldDescriptor.ColumnName) + ControlChars.Cr + "ACT Field Type:       " + FieldDescriptor.ACTFieldType.ToString + ControlChars.Cr + "SQL Field Name:      " + FieldDescriptor.Name + ControlChars.Cr + ControlChars.Cr + "SetValue Type :      Value.ToBoolean = " + objResults.GetType().ToString, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End Try

                ' Calculated fields are rejected with a message and no write.
                Case Act.Framework.Database.FieldDataType.CALCULATED
                    MessageBox.Show("Error in formula." + ControlChars.Cr + ControlChars.Cr + "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False

                Case Act.Framework.Database.FieldDataType.NONE
                    Return False
            End Select

        Catch ex As System.Exception

            LogError.Write(ex, "UpdateMathFieldResults")
            Return False
        End Try
        ' Reached after any completed write or clear, and for types the Select does not list.
        Return True

    End Function

    ''' <summary>
    ''' Evaluates a fully substituted expression with a fresh parser and returns its value as text.
    ''' Any parse or evaluation error is logged and Nothing is returned, which makes
    ''' UpdateMathFieldResults clear the result field.
    ''' </summary>
    Private Function GetMathResults(ByVal cRow As System.Data.DataRow, ByVal txtexpression As String) As Object
        Try

            Dim oReturnValue As Object = Nothing

            Dim MathParser As Bestcode.MathParser.MathParser = New Bestcode.MathParser.MathParser()
            ' Every X in the uppercased text becomes multiplication. Field names are already
            ' replaced by values at this point, so only operator X characters are left.
            txtexpression = txtexpression.Replace("X", "*")
            MathParser.Expression = txtexpression
            MathParser.OptimizationOn = True

            oReturnValue = MathParser.Value.ToString()

            Return oReturnValue

        Catch ex As Exception

            LogError.Write(ex, "GetMathResults")
            Return Nothing

        End Try


    End Function

#Region "Final Intergration Focus"
    ''' <summary>
    ''' When the colour command changes, the chosen colour becomes the gradient end and a 15 percent
    ''' lighter shade becomes the start. This gives the note a light-to-dark fill, with the menu bar
    ''' in the chosen colour.
    ''' </summary>
    Private Sub uiCommandManager1_CommandControlValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles _
            UiCommandManager1.CommandControlValueChanged
        Me.UiContextMenu1.Close()
        Dim strKey As String
        Dim cColor, cLighten As Drawing.Color

        strKey = e.Command.Key.ToUpper
        If strKey = Me.mnuNote_Color.Key.ToString.ToUpper Then
            cColor = CType(e.Command.ControlValue, Drawing.Color)
            cLighten = Colors.Lighten(cColor, 0.15)
            Me.BackColorGradient(cLighten, cColor)
            dragging = False
        End If

    End Sub

    Public Property Tempheight() As Integer
        Get
            Return _Tempheight
        End Get
        Set(ByVal value As Integer)
            _Tempheight = value
        End Set
    End Property

    Public Property TempWidth() As Integer
        Get
            Return _Tempwidth
        End Get
        Set(ByVal value As Integer)
            _Tempwidth = value
        End Set
    End Property

    Public Property TempX() As Integer
        Get
            Return _TempX
        End Get
        Set(ByVal value As Integer)
            _TempX = value
        End Set
    End Property

    Public Property TempY() As Integer
        Get
            Return _TempY
        End Get
        Set(ByVal value As Integer)
            _TempY = value
        End Set
    End Property

    Public Property TestMode() As Boolean
        Get
            Return _testMode
        End Get
        Set(ByVal value As Boolean)
            _testMode = value
        End Set
    End Property

    ''' <summary>
    ''' Matched against control names with IndexOf, so a name only needs to appear anywhere in the
    ''' list to be excluded. The stored value is trimmed on every read.
    ''' </summary>
    Public Property ExcludeList() As String

        Get
            Return exclude_list.Trim
        End Get

        Set(ByVal value As String)
            exclude_list = value

        End Set
    End Property

    Public Property Draggable() As Boolean

        Get
            Return _draggable
        End Get

        Set(ByVal value As Boolean)
            _draggable = value
        End Set
    End Property

    ''' <summary>
    ''' Typed as Object, but every value is converted with CStr and stored as text.
    ''' </summary>
    Public Property NoteRTF() As Object
        Get
            Return _NoteRTF
        End Get
        Set(ByVal value As Object)
            _NoteRTF = CStr(value)
        End Set
    End Property


    ''' <summary>
    ''' Attaches the drag handlers to each control as it is added, and to all of its children,
    ''' unless dragging is off, the name is in ExcludeList, or the name contains NODRAG in any
    ''' letter case. Draggable must be set before controls are added, because controls already
    ''' present never get the handlers.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        If Me.Draggable _
            AndAlso Me.ExcludeList.IndexOf(e.Control.Name) = -1 _
            AndAlso e.Control.Name.ToString.ToUpper.Contains("NODRAG") = False Then

            AddHandler e.Control.MouseDown, AddressOf Form_MouseDown
            AddHandler e.Control.MouseUp, AddressOf Form_MouseUp
            AddHandler e.Control.MouseMove, AddressOf Form_MouseMove

            If e.Control.HasChildren Then
                Dim c As System.Windows.Forms.Control
                For Each c In e.Control.Controls
                    ' The recursive call also runs MyBase.OnControlAdded for each child, so
                    ' ControlAdded subscribers see the nested controls as well.
                    OnControlAdded(New System.Windows.Forms.ControlEventArgs(c)) ' call recursively for each additional component
                Next 'c
            End If
        End If

        MyBase.OnControlAdded(e)
    End Sub

#Region "Form Dragging"


    ''' <summary>
    ''' Prepares the note's fade and size before it is shown. nDelayFade is in seconds and must be
    ''' from 1 to 999 to arm the start timer: 5 sets 5000 ms, and anything else stops it. Default
    ''' width and height come from preferences, and unreadable values are ignored.
    ''' </summary>
    Public Sub SmartNotesNew(ByVal nDelayFade As Integer, ByVal Preferences As Preferences_SmartNotes)

        PreferencesSMT = Preferences

        If nDelayFade > 0 And nDelayFade < 1000 Then
            tmrStarter.Interval = nDelayFade * 1000
        Else
            tmrStarter.Stop()
        End If

        ' Both fade timers start disabled. Only the start timer, or the end of a fade-in, starts
        ' the fade-out.
        tmrHide.Enabled = False
        tmrShow.Enabled = False

        Try

            If PreferencesSMT.GetValue("SmartNote.DefaultHeight") <> String.Empty Then
                Me.Height = Convert.ToInt32(PreferencesSMT.GetValue("SmartNote.DefaultHeight"))
            End If

            If PreferencesSMT.GetValue("SmartNote.DefaultWidth") <> String.Empty Then
                Me.Width = Convert.ToInt32(PreferencesSMT.GetValue("SmartNote.DefaultWidth"))
            End If


        Catch ex As Exception

        End Try

        ' The form's own surface needs the drag handlers too, because OnControlAdded only covers
        ' child controls.
        AddHandler Me.MouseDown, AddressOf Form_MouseDown
        AddHandler Me.MouseUp, AddressOf Form_MouseUp
        AddHandler Me.MouseMove, AddressOf Form_MouseMove

    End Sub

    ''' <summary>
    ''' Fades out by 0.01 opacity per tick, so from full opacity it takes about 100 ticks to reach
    ''' 0. The note then closes.
    ''' </summary>
    Private Sub tmrHide_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrHide.Tick
        If Me.Opacity > 0.0 Then
            Me.Opacity = Me.Opacity - 0.01
        Else
            tmrHide.Stop()
            CloseWindow()
        End If
    End Sub

    ''' <summary>
    ''' Fades in up to 0.99, then starts the fade-out, so a shown note disappears by itself unless
    ''' StickWindow stops the timers.
    ''' </summary>
    Private Sub tmrShow_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrShow.Tick

        If Me.Opacity < 0.99 Then
            Me.Opacity = Me.Opacity + 0.01
        Else
            tmrShow.Stop()
            tmrHide.Start()
        End If

    End Sub

    ''' <summary>
    ''' Each tick starts the fade-out. This timer is not stopped here, so later ticks restart a
    ''' fade-out that is already running.
    ''' </summary>
    Private Sub tmrStarter_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStarter.Tick

        tmrHide.Start()

    End Sub

    ''' <summary>
    ''' Stops all three timers first so no tick fires on a closing form. Close goes through the
    ''' closing handlers with the current DialogResult.
    ''' </summary>
    Private Sub CloseWindow()
        Try
            tmrHide.Stop()
            tmrShow.Stop()
            tmrStarter.Stop()
            Me.Close()
            Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stops every timer and restores full opacity, which keeps the note on screen indefinitely.
    ''' </summary>
    Private Sub StickWindow()
        Try

            tmrHide.Stop()
            tmrShow.Stop()
            tmrStarter.Stop()
            Me.Opacity = 1.0

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Re-syncs the Dock All item with the docked state, then opens the context menu at the click's
    ''' horizontal position along the top of the bar. Only the right button opens it.
    ''' </summary>
    Private Sub lblMenu_Click(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlMenuBarCenter.MouseClick
        dragging = False
        If isDocked Then
            mnuNote_DockAll.Text = "Undock All"
            mnuNote_DockAll.Shortcut = Shortcut.AltLeftArrow
        Else
            mnuNote_DockAll.Text = "Dock All"
            mnuNote_DockAll.Shortcut = Shortcut.AltRightArrow
        End If
        If e.Button = MouseButtons.Right Then
            UiContextMenu1.Show(CType(sender, System.Windows.Forms.Control), New System.Drawing.Point(e.Location.X, 0))
        End If
    End Sub

    ''' <summary>
    ''' The docked state decides the direction, and the docking itself is done by the shared
    ''' FormHelpers routines.
    ''' </summary>
    Private Sub lblSlideButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If isDocked Then
            FormHelpers.UnDockForm(Me, e)
        Else
            FormHelpers.DockForm(Me, e)
        End If
    End Sub

    Private Sub lblRollUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FormHelpers.RollUpForm(Me, e)
    End Sub

    ''' <summary>
    ''' Shows the dock or undock hint anchored to the left menu panel, chosen from the docked state.
    ''' </summary>
    Private Sub pnlMenuBarLeft_Tooltip_MouseHover()
        Dim superTipSettings1 As New Janus.Windows.Common.SuperTipSettings
        If isDocked Then
            superTipSettings1.Text = "Undock this note (ALT+Right)"
        Else
            superTipSettings1.Text = "Dock this note (ALT+Right)"
        End If

        Me.janusSuperTip1.Show(superTipSettings1, CType(Me.pnlMenuBarLeft, Control))


    End Sub
    Private Sub pnlMenuBarCenter_Tooltip_MouseHover()
        Dim superTipSettings1 As New Janus.Windows.Common.SuperTipSettings
        superTipSettings1.Text = "Access the dropdown menu"
        Me.janusSuperTip1.Show(superTipSettings1, CType(Me.pnlMenuBarCenter, Control))


    End Sub
    Private Sub pnlMenuBarRight_Tooltip_MouseHover()
        Dim superTipSettings1 As New Janus.Windows.Common.SuperTipSettings
        superTipSettings1.Text = "Close this note (ALT+Left)"
        Me.janusSuperTip1.Show(superTipSettings1, CType(Me.pnlMenuBarRight, Control))


    End Sub
    ''' <summary>
    ''' Closes with whatever DialogResult is current, so the closing handler normally saves first.
    ''' </summary>
    Private Sub lblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        dragging = False
        Me.Close()
    End Sub


    Private Sub lblResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    ''' <summary>
    ''' Sizes from the corner grip so the bottom-right edge sits 10 pixels past the cursor, clamped
    ''' to the minimums. For example, Left 100 and cursor X 400 give a width of 310.
    ''' </summary>
    Private Sub lblResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim new_width As Integer = Control.MousePosition.X - Me.Left + 10
            Dim new_height As Integer = Control.MousePosition.Y - Me.Top + 10
            If new_width < MinimumWidth Then new_width = MinimumWidth
            If new_height < MinimumHeight Then new_height = MinimumHeight
            Me.SetBounds(Me.Location.X, Me.Location.Y, new_width, new_height)
        End If
    End Sub

    Private Sub ResizeMeButton_Top_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    ''' <summary>
    ''' Moves the top edge 10 pixels above the cursor and grows the height by the same amount, so
    ''' the bottom stays fixed. For example, Top 200, Height 300 and cursor Y 150 give a top of 140
    ''' and a height of 360. A move below the minimum is ignored.
    ''' </summary>
    Private Sub ResizeMeButton_Top_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim mousemovex As Integer = Control.MousePosition.X
            Dim mousemovey As Integer = Control.MousePosition.Y
            Dim new_height As Integer = Me.Height + (Me.Bounds.Y - (mousemovey - 10))
            If new_height >= MinimumHeight Then
                Me.SetBounds(Me.Bounds.X, mousemovey - 10, Me.Width, new_height)
            End If
        End If
    End Sub

    Private Sub ResizeMeButton_Bottom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    ''' <summary>
    ''' The bottom edge follows the cursor plus 10 pixels, clamped to MinimumHeight, while the top
    ''' stays fixed.
    ''' </summary>
    Private Sub ResizeMeButton_Bottom_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim new_height As Integer = Control.MousePosition.Y - Me.Top + 10
            If new_height < MinimumHeight Then new_height = MinimumHeight
            Me.SetBounds(Me.Location.X, Me.Location.Y, Me.Width, new_height)
        End If
    End Sub

    Private Sub ResizeMeButton_Left_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    ''' <summary>
    ''' Mirror of the top handle for the left edge: the right edge stays put, and new_height here
    ''' holds the new width. Moves below MinimumWidth are ignored.
    ''' </summary>
    Private Sub ResizeMeButton_Left_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim mousemovex As Integer = Control.MousePosition.X
            Dim mousemovey As Integer = Control.MousePosition.Y
            Dim new_height As Integer = Me.Width + (Me.Bounds.X - (mousemovex - 10))
            If new_height >= MinimumWidth Then
                Me.SetBounds(mousemovex - 10, Me.Bounds.Y, new_height, Me.Height)
            End If
        End If
    End Sub

    Private Sub ResizeMeButton_Right_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        resizing = False
    End Sub

    ''' <summary>
    ''' The right edge follows the cursor plus 10 pixels, clamped to MinimumWidth.
    ''' </summary>
    Private Sub ResizeMeButton_Right_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If resizing Then
            Dim new_width As Integer = Control.MousePosition.X - Me.Left + 10
            If new_width < MinimumWidth Then new_width = MinimumWidth
            Me.SetBounds(Me.Location.X, Me.Location.Y, new_width, Me.Height)
        End If
    End Sub


    Private Sub Form_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        dragging = False
    End Sub

    ''' <summary>
    ''' The mouse point is converted to screen coordinates through the form, and start_point is
    ''' subtracted to get the new top-left corner.
    ''' </summary>
    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If dragging And Not resizing Then
            Dim finish_point_local As New Point(e.X, e.Y)
            Dim finish_point_screen As Point = Me.PointToScreen(finish_point_local)
            Dim new_location As New Point(finish_point_screen.X - start_point.X, finish_point_screen.Y - start_point.Y)
            Me.Location = new_location
        End If
    End Sub

#End Region

#Region "Context Menu"


    ''' <summary>
    ''' Routes context menu commands by key. Each command first raises its shared event, then the
    ''' form acts: Cancel and Close end the note, Delete and Save reuse the button handlers, and
    ''' Dock All saves before raising its event. New, Hide All and Show All only raise their events
    ''' for listeners to handle.
    ''' </summary>
    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        dragging = False
        UiContextMenu1.Close()
        Dim strKey As String = e.Command.Key.ToString

        ' Cancel goes through FormClosing's confirmation, while Close uses OK, which makes the
        ' closing handler save.
        If strKey = Me.mnuNote_Cancel.Key.ToString Then
            RaiseEvent btnCancelClick(sender, e)

            Me.DialogResult() = DialogResult.Cancel
            Me.Close()

        ElseIf strKey = Me.mnuNote_Close.Key.ToString Then
            RaiseEvent btnCloseClick(sender, e)
            Me.DialogResult() = DialogResult.OK
            Me.Close()

        ElseIf strKey = Me.mnuNote_Delete.Key.ToString Then
            RaiseEvent btnDeleteClick(sender, e)
            ' btnDelete_Click sets Ignore itself once the delete is confirmed.
            Me.DialogResult() = DialogResult.None
            btnDelete_Click(sender, e)

        ElseIf strKey = Me.mnuNote_DockAll.Key.ToString Then
            ' The record is saved before the dock event so that listeners act on persisted data.
            ' The event chosen depends on the current docked state.
            SaveChanges()
            If isDocked Then
                RaiseEvent btnUnDockAllClick(sender, e)
            Else
                RaiseEvent btnDockAllClick(sender, e)
            End If
        ElseIf strKey = Me.mnuNote_Save.Key.ToString Then
            RaiseEvent btnSaveClick(sender, e)
            btnSave_Click(sender, e)
        ElseIf strKey = Me.mnuNote_New.Key.ToString Then
            RaiseEvent BtnNewClick(sender, e)
        ElseIf strKey = Me.mnuNote_HideAll.Key.ToString Then
            RaiseEvent btnHideAllClick(sender, e)
        ElseIf strKey = Me.mnuNote_ShowAll.Key.ToString Then
            RaiseEvent btnShowAllClick(sender, e)
        End If


    End Sub

#End Region

#End Region
End Class 'frmSubEntityItemEditSmartNotes
