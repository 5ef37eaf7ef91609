' Partial form that edits one sub-entity item as a floating Smart Notes window. It finds its skin
' panels by name, wires their mouse handlers for hover, slide, close and edge resizing, and shows
' itself either modeless or modal over the host application. The item being edited is the Current
' of one BindingSource, which the dirty flag, the cancel prompt and the save-on-deactivate path
' all read. Closing is steered through DialogResult: FormClosing turns a declined cancel into
' Abort, and the Closing handler keeps the form open on Abort, closes without saving on Cancel or
' Ignore, and otherwise closes only when SaveChanges succeeds.
#Region "Imports"
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.Windows.Forms
Imports CustomControls
Imports System.ComponentModel
Imports Act.UI
Imports System.Drawing
Imports DevComponents.DotNetBar
Imports Gallanex.Common.Utilities
Imports System.Data.SqlClient
Imports GallanexHook

#End Region

Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form

#Region "Menu Bar"
#Region "Editor Menu Bar"

#End Region
#End Region

    Private WithEvents usrPanelNavBar As usrPanelNavBarV2

#Region "Base Stuff"
#Region "Privates"

    'Entity
    Private WithEvents _EntityBindingSource As BindingSource
    Private _EntityViewMode As GallanexEnumorators.EntityViewMode

    Public Property EntityViewMode As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = value
        End Set
    End Property

    Friend Property EntityTabMode As GallanexEnumorators.EntityTabMode

    ''' <summary>
    ''' True from Activated until Deactivate; pnlMenuBar_MouseLeave reads it so the menu buttons of
    ''' the focused form stay visible after the mouse leaves the bar.
    ''' </summary>
    Private Property isActive As Boolean
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            _isActive = value
        End Set
    End Property

    Public Property RememberLastPosition As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(ByVal value As Boolean)
            _RememberLastPosition = value
        End Set
    End Property
#End Region
#Region "Public"
#Region "Window Actions"

    Public Function GetEntityName() As String
        Return _EntityName
    End Function

    Public Function GetEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex) 'Return the Entity Manager for this Manager Tab
        Return _EntityManager
    End Function

    Public Function GetEntityDescriptor() As CustomEntityDescriptor 'Return the Entity Descriptor for this tabe
        Return _EntityDescriptor
    End Function

    ''' <summary>
    ''' Casts the binding source's Current item, so this returns Nothing when the source has no
    ''' current row, and the cast throws if Current holds any other type.
    ''' </summary>
    Public Function GetEntityItem() As CustomSubEntityGallanex
        Return CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex)
    End Function

    Public Function GetEntityBindingSource() As BindingSource
        Return Me.EntityBindingSource
    End Function

    Public Function GetEntityGridEx() As Janus.Windows.GridEX.GridEX
        Return _EntityGridEx
    End Function

    Public Function GetParentEntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex) 'Return the Entity Manager for this Parent Manager Tab
        Return _ParentEntityManager
    End Function

    Public Function GetParentEntityItem() As CustomSubEntityGallanex
        Return Me._ParentEntityItem
    End Function


#Region "Needed For Child Entity Window"

    ''' <summary>
    ''' Filled lazily on the first read from CommonPlugin.ACTAPP when no value was assigned, then
    ''' cached, so ShowEntity and ShowEntityDialog get an owner window without the caller setting
    ''' one.
    ''' </summary>
    Friend Property HostApplication As ActApplication
        Get
            If _HostApplication Is Nothing Then _HostApplication = CommonPlugin.ACTAPP
            Return _HostApplication
        End Get
        Set(ByVal value As ActApplication)
            _HostApplication = value
        End Set
    End Property

    Friend Property HostFramework As Act.Framework.ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property

#End Region

#End Region
#End Region
#End Region

#Region " Bit Properties"
    ''' <summary>
    ''' The argument is only passed on as the event sender; the getter ignores it and returns one
    ''' shared flag. Setting True raises CustomSubEntityIsDirty with the current item, the parent
    ''' item, the name, the manager and the binding source. Setting False raises nothing. The
    ''' navigation bar's dirty flag is updated to match in both cases.
    ''' </summary>
    Private Property isDirty(ByVal cObject As System.Object) As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal value As Boolean)
            _isDirty = value
            If value Then
                Dim cEvent As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Me.ParentEntityItem, Me.EntityName, Me.EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityIsDirty(cObject, cEvent)
            End If
            Me.usrPanelNavBarV2.isDirty = value
        End Set
    End Property

    ''' <summary>
    ''' Switches the left menu panel's glyph and the Dock All menu item's caption and Alt+arrow
    ''' shortcut between the two states. The glyph is skipped while pnlMenuBarLeft has not been
    ''' found yet. AddSkin sets False at the end so a new form starts showing Dock All.
    ''' </summary>
    Public Property isDocked As Boolean
        Get
            Return _isDocked
        End Get
        Set(ByVal value As Boolean)
            _isDocked = value
            If value Then
                If pnlMenuBarLeft IsNot Nothing Then
                    pnlMenuBarLeft.Text = Chr(223)
                End If
                mnuNote_DockAll.Text = "Undock All"
                mnuNote_DockAll.Shortcut = Shortcut.AltLeftArrow
            Else
                If pnlMenuBarLeft IsNot Nothing Then
                    pnlMenuBarLeft.Text = Chr(224)
                End If
                mnuNote_DockAll.Text = "Dock All"
                mnuNote_DockAll.Shortcut = Shortcut.AltRightArrow
            End If
        End Set
    End Property

    Private Property NeedToRefreshList As Boolean
        Get
            Return _NeedToRefreshList
        End Get
        Set(value As Boolean)
            _NeedToRefreshList = value
        End Set
    End Property
#End Region

#Region "Properties"
#Region "Privates"

    'Entity Properties
    Private Property EntityGridEx As Janus.Windows.GridEX.GridEX
        Get
            Return _EntityGridEx
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            _EntityGridEx = value
        End Set
    End Property
    Private Property EntityName As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property
    Private Property EntityDescriptor As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    Private Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
        End Set
    End Property
    Private Property EntityBindingSource As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property

    'Parent Properties
    Private Property ParentEntityItem As CustomSubEntityGallanex
        Get
            Return _ParentEntityItem
        End Get
        Set(ByVal value As CustomSubEntityGallanex)
            _ParentEntityItem = value
        End Set
    End Property
    Private Property ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _ParentEntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _ParentEntityManager = value
        End Set
    End Property
    Private Property ACTTable As String
        Get
            Return _ACTTable
        End Get
        Set(ByVal value As String)
            _ACTTable = value
        End Set
    End Property
#End Region
#End Region

#Region "Backcolor Gradient"

    ''' <summary>
    ''' Scans only the form's top-level controls on every read and returns the first whose name
    ''' matches "BackgroundGradient" case-insensitively, or Nothing. A control with that name must
    ''' be a GroupBoxDotNetGallanex, or the cast throws.
    ''' </summary>
    Public ReadOnly Property BackgroundFillControl As Gallanex.Common.Classes.CustomControls.GroupBoxDotNetGallanex
        Get
            For Each c As Control In Me.Controls
                If c.Name.ToUpper = "BackgroundGradient".ToUpper Then
                    Return CType(c, Gallanex.Common.Classes.CustomControls.GroupBoxDotNetGallanex)
                End If
            Next

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The gradient angle stored on the background control is cast straight to GradientModes. With
    ''' no background control the getter reports VerticalLeft and the setter does nothing.
    ''' </summary>
    Public Property GradientMode() As GradientModes '  Return direction of gradient fill.
        Get
            If Me.BackgroundFillControl IsNot Nothing Then
                Return CType(Me.BackgroundFillControl.Style.BackColorGradientAngle, GradientModes)
            End If
            Return GradientModes.VerticalLeft
        End Get
        Set(ByVal value As GradientModes) '  Set control's gradient direction.
            If Me.BackgroundFillControl IsNot Nothing Then Me.BackgroundFillControl.Style.BackColorGradientAngle = value
        End Set
    End Property

    ''' <summary>
    ''' Color1 and Color2 become the two ends of the background gradient. The menu bar and the top
    ''' resize strip take Color2 so they match that end of the fill. Nothing changes when no
    ''' background control exists. The top strip is looked up again here and stored in
    ''' ResizeMeButton_Top.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Color, ByVal Color2 As Color)
        If Me.BackgroundFillControl IsNot Nothing Then
            Me.BackgroundFillControl.Style.BackColor = Color1
            Me.BackgroundFillControl.Style.BackColor2 = Color2

            Dim ctrl As Control = Nothing
            ctrl = ACTAPPFunctions.FindControlByName("pnlMenuBar", Me)

            If ctrl IsNot Nothing Then
                ctrl.BackColor = Color2
            End If

            Me.ResizeMeButton_Top = ACTAPPFunctions.FindControlByName("pnlresize_Top", Me)
            If ResizeMeButton_Top IsNot Nothing Then
                ResizeMeButton_Top.BackColor = Color2
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the Color overload, but each integer is read by Color.FromArgb as a packed ARGB
    ''' value. For example, &amp;HFF0000FF is opaque blue, while 255 (&amp;H000000FF) has alpha 0
    ''' and comes out fully transparent.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Integer, ByVal Color2 As Integer)
        If Me.BackgroundFillControl IsNot Nothing Then
            Me.BackgroundFillControl.Style.BackColor = System.Drawing.Color.FromArgb(Color1)
            Me.BackgroundFillControl.Style.BackColor2 = System.Drawing.Color.FromArgb(Color2)

            Dim ctrl As Control = Nothing
            ctrl = ACTAPPFunctions.FindControlByName("pnlMenuBar", Me)

            If ctrl IsNot Nothing Then
                ctrl.BackColor = System.Drawing.Color.FromArgb(Color2)
            End If

            Me.ResizeMeButton_Top = ACTAPPFunctions.FindControlByName("pnlresize_Top", Me)
            If ResizeMeButton_Top IsNot Nothing Then
                ResizeMeButton_Top.BackColor = System.Drawing.Color.FromArgb(Color2)
            End If
        End If
    End Sub


    ''' <summary>
    ''' When there is no background control the function ends without a Return, so the caller gets
    ''' the default Color value; BackColor2 behaves the same.
    ''' </summary>
    Public Function BackColor1() As Color  '  Return control's solid color.
        If Me.BackgroundFillControl IsNot Nothing Then
            Return Me.BackgroundFillControl.Style.BackColor
        End If
    End Function

    Public Function BackColor2() As Color  '  Return control's secondary color.
        If Me.BackgroundFillControl IsNot Nothing Then
            Return Me.BackgroundFillControl.Style.BackColor2
        End If
    End Function

#End Region

#Region "Form Control"
    ''' <summary>
    ''' Runs when the window loses focus. It hides the menu buttons and saves the current item, so
    ''' edits are stored without an explicit save; with no current item the save is skipped.
    ''' </summary>
    Private Sub frmDeactivate(ByVal sender As Object, ByVal e As System.EventArgs)
        '********************************
        'Save Notes
        'Hide Buttons
        SetButtonVisibleState(False)
        'Save Any Updates
        If EntityBindingSource.Current IsNot Nothing Then
            SaveChanges()
        End If

        isActive = False

        ' Clearing the drag and resize flags stops a mouse operation begun in this window from
        ' carrying on once focus has moved elsewhere.
        resizing = False
        dragging = False

    End Sub

    Private Sub frmActivated(ByVal sender As Object, ByVal e As System.EventArgs)
        'Show Buttons
        SetButtonVisibleState(True)

        isActive = True
    End Sub


    Private Sub pnlMenuBar_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        SetButtonVisibleState(True)
    End Sub

    ''' <summary>
    ''' The buttons hide on mouse leave only while the form is inactive; an active form keeps them
    ''' until Deactivate.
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
    ''' Each skin control is looked up by name and skipped when absent, so a designer layout may
    ''' omit any of them. Each call adds another set of handlers, because AddHandler doesn't skip
    ''' existing subscriptions. Any exception is logged, and the rest of the wiring, including the
    ''' final isDocked reset, is then skipped.
    ''' </summary>
    Private Sub AddSkin()
        Try

            'Toolstrip
#Region "Menu Bar Left"
            pnlMenuBarLeft = ACTAPPFunctions.FindControlByName("pnlMenuBarLeft", Me)
            If Not pnlMenuBarLeft Is Nothing Then
                AddHandler pnlMenuBarLeft.MouseHover, AddressOf pnlMenuBar_MouseHover
                AddHandler pnlMenuBarLeft.MouseLeave, AddressOf pnlMenuBar_MouseLeave
                AddHandler pnlMenuBarLeft.Click, AddressOf lblSlideButton_Click
                ' The left panel gets two MouseHover handlers, one for button visibility and one
                ' for its tooltip, and both run on each hover.
                AddHandler pnlMenuBarLeft.MouseHover, AddressOf ToolTip_MouseHover_pnlMenuBarLeft
            End If
#End Region

#Region "Menu Bar Center"
            pnlMenuBarCenter = ACTAPPFunctions.FindControlByName("pnlMenuBarFill", Me)
            If Not pnlMenuBarCenter Is Nothing Then
                AddHandler pnlMenuBarCenter.MouseHover, AddressOf pnlMenuBar_MouseHover
                AddHandler pnlMenuBarCenter.MouseLeave, AddressOf pnlMenuBar_MouseLeave
                AddHandler pnlMenuBarCenter.MouseHover, AddressOf ToolTip_MouseHover_pnlPinMenuBarFill
            End If

#End Region

#Region "Menu Bar Right"
            pnlMenuBarRight = ACTAPPFunctions.FindControlByName("pnlMenuBarRight", Me)
            If pnlMenuBarRight IsNot Nothing Then
                AddHandler pnlMenuBarRight.MouseHover, AddressOf pnlMenuBar_MouseHover
                AddHandler pnlMenuBarRight.MouseLeave, AddressOf pnlMenuBar_MouseLeave
                AddHandler pnlMenuBarRight.Click, AddressOf lblClose_Click
                AddHandler pnlMenuBarRight.MouseHover, AddressOf ToolTip_MouseHover_pnlMenuBarRight
            End If

#End Region

            'LBLResizeMeButton Bottom
            ResizeMeButton = ACTAPPFunctions.FindControlByName("ResizeMeButton", Me)
            If ResizeMeButton IsNot Nothing Then
                ResizeMeButton.Image = Nothing
                ResizeMeButton.ImageList = smallImageList
                ' The bottom-right grip swaps its designer image for a keyed entry from
                ' smallImageList and is brought to the front so other panels don't cover it.
                ResizeMeButton.ImageKey = "SmartNote_Resize7.bmp"
                ResizeMeButton.BringToFront()
                AddHandler ResizeMeButton.MouseDown, AddressOf lblResizer_MouseDown
                AddHandler ResizeMeButton.MouseUp, AddressOf lblResizer_MouseUp
                AddHandler ResizeMeButton.MouseMove, AddressOf lblResizer_MouseMove
            End If

            'pnlresize_Top
            ResizeMeButton_Top = ACTAPPFunctions.FindControlByName("pnlresize_Top", Me)
            If ResizeMeButton_Top IsNot Nothing Then
                AddHandler ResizeMeButton_Top.MouseDown, AddressOf ResizeMeButton_Top_MouseDown
                AddHandler ResizeMeButton_Top.MouseUp, AddressOf ResizeMeButton_Top_MouseUp
                AddHandler ResizeMeButton_Top.MouseMove, AddressOf ResizeMeButton_Top_MouseMove
            End If

            'pnlresize_Bottom
            ResizeMeButton_Bottom = ACTAPPFunctions.FindControlByName("pnlresize_Bottom", Me)
            If ResizeMeButton_Bottom IsNot Nothing Then
                AddHandler ResizeMeButton_Bottom.MouseDown, AddressOf ResizeMeButton_Bottom_MouseDown
                AddHandler ResizeMeButton_Bottom.MouseUp, AddressOf ResizeMeButton_Bottom_MouseUp
                AddHandler ResizeMeButton_Bottom.MouseMove, AddressOf ResizeMeButton_Bottom_MouseMove
            End If

            'pnlresize_Left
            ResizeMeButton_Left = ACTAPPFunctions.FindControlByName("pnlresize_Left", Me)
            If ResizeMeButton_Left IsNot Nothing Then
                AddHandler ResizeMeButton_Left.MouseDown, AddressOf ResizeMeButton_Left_MouseDown
                AddHandler ResizeMeButton_Left.MouseUp, AddressOf ResizeMeButton_Left_MouseUp
                AddHandler ResizeMeButton_Left.MouseMove, AddressOf ResizeMeButton_Left_MouseMove
            End If

            'pnlresize_Right
            ResizeMeButton_Right = ACTAPPFunctions.FindControlByName("pnlresize_Right", Me)
            If ResizeMeButton_Right IsNot Nothing Then
                AddHandler ResizeMeButton_Right.MouseDown, AddressOf ResizeMeButton_Right_MouseDown
                AddHandler ResizeMeButton_Right.MouseUp, AddressOf ResizeMeButton_Right_MouseUp
                AddHandler ResizeMeButton_Right.MouseMove, AddressOf ResizeMeButton_Right_MouseMove
            End If

            ' Setting isDocked here, after pnlMenuBarLeft is assigned, lets the setter draw the
            ' initial glyph and menu text.
            isDocked = False

        Catch ex As Exception
            LogError.Write(ex, "AddSkin")
        End Try
    End Sub

    ''' <summary>
    ''' Skins the form, then shows it modeless, owned by the host application when one is available.
    ''' Every path, including a successful Show, reaches a Return of DialogResult.Cancel, so the
    ''' result doesn't tell callers whether the form opened.
    ''' </summary>
    Public Function ShowEntity() As DialogResult

#Region "Add Skin"
        Try
            Me.AddSkin()
        Catch ex As Exception

        End Try
#End Region


        Try

            If (HostApplication IsNot Nothing) Then
                Show(HostApplication)
            Else
                Show()
            End If

        Catch ex As FormatException
            ' A FormatException here comes from binding a value that doesn't fit its control's
            ' format. The user may choose to open the form unbound; answering No falls through to
            ' the final Cancel.
            If MessageBox.Show(ex.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & _
                               "Load the form without data?", "Smart Notes", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                ' Only the bindings of top-level controls are cleared before the second Show;
                ' controls nested inside containers keep theirs.
                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next

                Try
                    Me.Show()
                Catch ex2 As Exception
                    LogError.Write(ex2, "ShowEntity:System.FormatException")
                End Try

                Return DialogResult.Cancel
            End If
        Catch ex As OutOfMemoryException
            ' Out of memory during display is reported as notes or memo content being too large;
            ' the method then falls through to Cancel.
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", _
            "Smart Notes", MessageBoxButtons.OK, _
            MessageBoxIcon.Stop)

        Catch ex As Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            Return DialogResult.Cancel
        End Try


        Return DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Modal counterpart of ShowEntity. A successful ShowDialog returns its own result, while every
    ''' error path returns Cancel, including the unbound retry, whose result is discarded.
    ''' </summary>
    Public Function ShowEntityDialog() As DialogResult
        Try
            If (HostApplication IsNot Nothing) Then
                Return ShowDialog(HostApplication)
            Else
                Return ShowDialog()
            End If

        Catch ex As FormatException
            If MessageBox.Show(ex.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & _
                               "Load the form without data?", "Smart Notes", MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                For Each cControl As Control In Me.Controls
                    cControl.DataBindings.Clear()
                Next

                Try
                    Me.ShowDialog()
                Catch ex2 As Exception
                    LogError.Write(ex2, "ShowEntityDialog:System.FormatException")
                End Try

                Return DialogResult.Cancel
            End If

            Return DialogResult.Cancel

        Catch ex As OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", _
                            "Smart Notes", MessageBoxButtons.OK, _
                            MessageBoxIcon.Stop)

        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return DialogResult.Cancel
        End Try

        Return DialogResult.Cancel

    End Function

    ''' <summary>
    ''' Abort is the value FormClosing sets when the user declines to discard changes, so the close
    ''' is cancelled and the window stays open. Exceptions are logged, and e.Cancel keeps whatever
    ''' value it had at that point.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If Me.DialogResult = Windows.Forms.DialogResult.Abort Then
                e.Cancel = True
                Exit Sub
            End If

            ' Cancel and Ignore both close without saving and raise FormClose. Only the Cancel
            ' branch forces e.Cancel to False; Ignore leaves it as it arrived.
            If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = False
                RaiseEvent FormClose(Me, New EventArgs)

            ElseIf Me.DialogResult = Windows.Forms.DialogResult.Ignore Then
                RaiseEvent FormClose(Me, New EventArgs)
            Else
                ' Any other result (OK, None and so on) saves first. The window stays open, and
                ' FormClose is not raised, when SaveChanges returns False.
                If SaveChanges() Then
                    e.Cancel = False
                    RaiseEvent FormClose(Me, New EventArgs)
                Else
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation only when the form is closing with DialogResult.Cancel; other results
    ''' pass through untouched. The default button is No, so pressing Enter keeps the edits.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
            If MessageBox.Show("Are you sure you want to cancel changes?", "Smart Notes", MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                e.Cancel = False
                Me.DialogResult = Windows.Forms.DialogResult.Cancel

                ' On confirmation, listeners get CustomSubEntityCancel with the current item as
                ' sender, so they can undo its pending changes.
                Dim cEvent As CustomEntityItemEventArgs = New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), Me.ParentEntityItem, Me.EntityName, Me.EntityManager, EntityBindingSource, Nothing, Nothing)
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, cEvent)

            Else
                ' Declining turns the result into Abort, which the Closing handler treats as "stay
                ' open". As long as the result stays Abort, later closes are refused there too.
                e.Cancel = True
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds each top-level control through BindControl once per form. The flag is set before the
    ''' loop, so an exception part way through is logged and the remaining controls are not bound on
    ''' a later call.
    ''' </summary>
    Public Sub SetBinding()
        Try
            If BindingsControlsCompleted Then Exit Sub

            BindingsControlsCompleted = True

            For Each cControl As Control In Me.Controls
                BindControl(cControl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub

#End Region

End Class
