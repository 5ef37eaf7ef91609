' A borderless, resizable sticky-note window that edits one custom sub-entity record: its
' rich-text note, colour, private flag, and on-screen position and size. The constructor stores
' the host, framework, record, manager and binding source. SmartNotesDefault then sets up the fade
' timers and default size, and RefreshUI copies field values from the record into the controls and
' places the window. SaveChanges copies the controls back into the same fields and calls Update;
' it runs on every Deactivate, so each loss of focus writes the record. Dragging the top panel
' moves the window, and an optional starter timer fades it out and closes it unless a drag stops
' the timers first.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Gallanex.Common
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports DevExpress.XtraRichEdit

Public Class frmSubEntityItemEditSmartNotes

    Inherits CustomControls.FormDataEntryGallanex
    ''' <summary>
    ''' These events are Shared, so one subscriber receives them from every open note; the sender
    ''' argument is the only way to tell which note raised them.
    ''' </summary>
    Public Shared Event FormOpen As CustomSubEntityUIEventHandler
    Public Shared Event FormClose As CustomSubEntityUIEventHandler
    Public Shared Event btnUnDockAllClick As System.EventHandler
    Public Shared Event btnDockAllClick As System.EventHandler
    Public Shared Event btnHideAllClick As System.EventHandler
    Public Shared Event btnShowAllClick As System.EventHandler

    Private Const CS_DROPSHADOW As Integer = &H20000
    Friend _HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' The HostApplication property is typed Object but this field is ActApplication, so an
    ''' assignment through the property converts at run time and a value of another type fails with
    ''' an InvalidCastException.
    ''' </summary>
    Friend _HostApplication As ActApplication
    Private WithEvents _EntityBindingSource As BindingSource
    Friend _EntityViewMode As GallanexEnumorators.EntityViewMode = GallanexEnumorators.EntityViewMode.OpenToViewMode
    Friend _EntityTabMode As GallanexEnumorators.EntityTabMode = GallanexEnumorators.EntityTabMode.OpenToOverview
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityName As String = String.Empty
    Private _SubEntityItem As CustomSubEntityGallanex = Nothing
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityGridEx As Janus.Windows.GridEX.GridEX
    Private _ParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _ParentEntityItem As CustomSubEntityGallanex = Nothing
    Private _ACTTable As String = String.Empty
    Private _NeedToRefreshList As Boolean = False
    Private BindingsControlsCompleted As Boolean
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' When True, SaveChanges leaves the stored position and size untouched, so a docked note keeps
    ''' the free-floating geometry it last saved.
    ''' </summary>
    Friend _isDocked As Boolean = False
    Private _ParentEntityForm As frmSubEntityItemEditGallanex
    Private _isActive As Boolean = False
    Private DLYLayoutFileName As String = String.Empty
    ''' <summary>
    ''' RefreshUI sets this to False whenever the record carries a nonzero stored position, marking
    ''' that the location came from the record.
    ''' </summary>
    Private _RememberLastPosition As Boolean = True

#Region " Field and Property Declarations "

#Region " Public "

    Public Property RememberLastPosition() As Boolean
        Get
            Return _RememberLastPosition
        End Get
        Set(ByVal Value As Boolean)
            _RememberLastPosition = Value
        End Set
    End Property
    Public Function GetEntityName() As String
        Return _EntityName
    End Function
    Public Property SmartNoteID As Guid

    ''' <summary>
    ''' ShowEntity and ShowEntityDialog cast this value to Form so that the host window becomes the
    ''' owner of the note.
    ''' </summary>
    Friend Property HostApplication() As Object
        Get
            Return _HostApplication
        End Get
        Set(ByVal value As Object)
            _HostApplication = value
        End Set
    End Property
    Friend Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal Value As Act.Framework.ActFramework)
            _HostFramework = Value
        End Set
    End Property
    Public Property isDocked() As Boolean
        Get
            Return _isDocked
        End Get
        Set(ByVal Value As Boolean)
            _isDocked = Value
        End Set
    End Property
#End Region

#Region " Private "
    Private Property isActive() As Boolean
        Get
            Return _isActive
        End Get
        Set(ByVal Value As Boolean)
            _isActive = Value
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
    Private Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property
    Private Property SubEntityItem() As CustomSubEntityGallanex
        Get
            Return _SubEntityItem
        End Get
        Set(ByVal Value As CustomSubEntityGallanex)
            _SubEntityItem = Value
        End Set
    End Property
    Private Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
        End Set
    End Property
    Private Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            _EntityBindingSource = Value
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
    ''' Only the form's direct child controls are searched, by a case-insensitive name match. The
    ''' matched control's Text is cleared on every read, and Nothing is returned when no such child
    ''' exists.
    ''' </summary>
    Public ReadOnly Property BackgroundFillControl() As CustomControls.GroupBoxDotNetGallanex
        Get
            For Each ctl As Control In Me.Controls
                If ctl.Name.ToUpper = "BackgroundGradient".ToUpper Then
                    ctl.Text = String.Empty
                    Return ctl
                End If
            Next
            Return Nothing
        End Get
    End Property
    Public Property GradientMode() As GallanexEnumorators.GradientModes
        Get
            If BackgroundFillControl IsNot Nothing Then
            Else
                Return Nothing
            End If

        End Get
        Set(ByVal value As GallanexEnumorators.GradientModes)
        End Set
    End Property

    ''' <summary>
    ''' Does nothing unless the background control is present. Color2 goes to the menu bar and
    ''' Color1 to the rich-text editor, whose border is also removed; each control is looked up by
    ''' name, so an absent one is simply skipped.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Color, ByVal Color2 As Color)
        If BackgroundFillControl IsNot Nothing Then
            Dim ctl As Control = Nothing
            ctl = ACTAPPFunctions.FindControlByName("pnlMenuBar", Me)
            If ctl IsNot Nothing Then ctl.BackColor = Color2
            If ACTAPPFunctions.FindControlByName("usrRTFEditor", Me) IsNot Nothing Then CType(ACTAPPFunctions.FindControlByName("usrRTFEditor", Me), Gallanex.Common.Classes.CustomControls.RichTextBoxGallanex).BorderStyle = BorderStyle.None
            If ACTAPPFunctions.FindControlByName("usrRTFEditor", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrRTFEditor", Me).BackColor = Color1
        End If
    End Sub
    ''' <summary>
    ''' The integers are packed ARGB values of the kind Color.ToArgb produces, such as a colour
    ''' stored in a record field.
    ''' </summary>
    Public Sub BackColorGradient(ByVal Color1 As Integer, ByVal Color2 As Integer)
        BackColorGradient(Color.FromArgb(Color1), Color.FromArgb(Color2))
    End Sub

    ''' <summary>
    ''' The note body and bottom panel take the exact colour, while the top panel, hide button and
    ''' colour picker take a shade 0.07 darker to set the header apart. Any exception is swallowed,
    ''' so a colour change never interrupts loading or saving.
    ''' </summary>
    Public Sub SetNoteColor(ByVal value As Color)
        Try

            ColorPickEdit1.Color = value
            RichEditControl1.ActiveView.BackColor = value

            pnltop.BackColor = Lighten(value, -0.07)
            btnHideAll.BackColor = Lighten(value, -0.07)
            ColorPickEdit1.Properties.Buttons(0).Appearance.BackColor = Lighten(value, -0.07)
            ColorPickEdit1.BackColor = Lighten(value, -0.07)
            pnlBottom.BackColor = value
            BackColor = value
            RichEditControl1.Options.VerticalScrollbar.Visibility = RichEditScrollbarVisibility.Hidden
            Me.Invalidate()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shifts each RGB channel by inAmount times 255 and keeps alpha, so a negative amount darkens.
    ''' </summary>
    Private Function Lighten(ByVal inColor As System.Drawing.Color, ByVal inAmount As Double) As System.Drawing.Color
        Try

            Dim r As Integer
            Dim g As Integer
            Dim b As Integer

            ' With the default note colour (255, 254, 145) and inAmount -0.07, the shift is
            ' -17.85, giving 237.15, 236.15 and 127.15, which CInt rounds to 237, 236 and 127. Min
            ' caps each channel at 255 and the IIf below floors it at 0.
            r = CInt(System.Math.Min(255, inColor.R + (255 * inAmount)))
            g = CInt(System.Math.Min(255, inColor.G + (255 * inAmount)))
            b = CInt(System.Math.Min(255, inColor.B + (255 * inAmount)))

            Return Color.FromArgb(inColor.A, IIf(r > 0, r, 0), IIf(g > 0, g, 0), IIf(b > 0, b, 0))

        Catch ex As Exception
            LogError.Write(ex, "BaseControl:Lighten")
            Return inColor
        End Try

    End Function
   
#End Region

#End Region
#Region " Constructors "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' The record arguments are stored before SmartNotesDefault and RefreshUI run, because
    ''' RefreshUI reads every field through EntityManager and SubEntityItem. cSubEntityItem must not
    ''' be Nothing, since its ID is read here and the resulting exception is rethrown to the caller.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, _
                   ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal sEntityName As String, _
                   ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal cBindingSource As BindingSource, _
                   ByVal cSubEntityItem As CustomSubEntityGallanex, _
                   ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), _
                   ByVal cParentEntityItem As CustomSubEntityGallanex, _
                   ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX, ByVal Preferences_Entity As Preferences_View, _
                   ByVal Preferences As Preferences_Impact, ByVal entityIcon As System.Drawing.Icon, _
                   ByVal nDelayFade As Integer, ByVal PreferencesSNFA As Preferences_SmartNotes)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Try

            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.SubEntityItem = cSubEntityItem
            Me.EntityBindingSource = cBindingSource
            Me.EntityName = sEntityName
            Me.EntityManager = cEntityManager
            SmartNoteID = SubEntityItem.ID

        Catch ex As Exception

            Throw ex

        End Try

        ' Defaults come first so that the stored size and position applied in RefreshUI override
        ' the preference size set here.
        SmartNotesDefault(nDelayFade, PreferencesSNFA)
        RefreshUI()
        ' Raised while still inside the constructor, so subscribers see a fully loaded form that
        ' has not yet been shown.
        RaiseEvent FormOpen(Me, New EventArgs)
    End Sub

#End Region
#Region " Code "
    ''' <summary>
    ''' Copies colour, private flag, note text and creator line from the record into the controls,
    ''' then positions and sizes the window from the stored geometry. Failures are logged rather
    ''' than raised, so a bad field still leaves a usable note.
    ''' </summary>
    Private Sub RefreshUI()

        Try
            ' Zero counts as no colour, so the default yellow is written into the record here.
            ' Colours are stored as ARGB integers, as the plug-in and SmartNotes write them.
            If CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", Me.EntityManager).GetValue(SubEntityItem) = 0 Then
                CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", Me.EntityManager).SetValue(SubEntityItem, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(145, Byte), Integer)).ToArgb)
            End If
            Dim SelColor As System.Drawing.Color = System.Drawing.Color.FromArgb(CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", Me.EntityManager).GetValue(SubEntityItem))
            SetNoteColor(SelColor)
            chkPrivate.Checked = CType(CustomSubEntity.GetFieldDescriptorByANYString("Private", Me.EntityManager).GetValue(SubEntityItem), Boolean)
            NoteRTF = CustomSubEntity.GetFieldDescriptorByANYString("Note", Me.EntityManager).GetValue(SubEntityItem)
            If SubEntityItem.IsNew Then
                ' A record not yet saved has no creation time, so the current time is shown beside
                ' the record manager instead.
                lblManageUser.Text = CType(SubEntityItem, MutableEntity).RecordManager.ToString & "  " & DateTime.Now.ToString
            Else
                lblManageUser.Text = CType(SubEntityItem, MutableEntity).RecordManager.ToString & "  " & CType(SubEntityItem, MutableEntity).Created.ToString
            End If

            Try
                Dim dNotePositionX As Integer = CType(CustomSubEntity.GetFieldDescriptorByANYString("NotePositionX", Me.EntityManager).GetValue(SubEntityItem), Integer)
                Dim dNotePositionY As Integer = CType(CustomSubEntity.GetFieldDescriptorByANYString("NotePositionY", Me.EntityManager).GetValue(SubEntityItem), Integer)
                Dim dNoteWidth As Integer = CType(CustomSubEntity.GetFieldDescriptorByANYString("NoteWidth", Me.EntityManager).GetValue(SubEntityItem), Integer)
                Dim dNoteHeight As Integer = CType(CustomSubEntity.GetFieldDescriptorByANYString("NoteHeight", Me.EntityManager).GetValue(SubEntityItem), Integer)

                Dim intResolutionWidth As Integer = 0
                Dim intresolutionHeight As Integer = 0

                Try

                    ' The clamp treats all screens as one strip: widths are summed and the
                    ' smallest height is used. With working areas of 1920x1040 and 1280x984 the
                    ' limits are 3200 by 984, so a note 300 wide stored at X 3000 is pulled back
                    ' to X 2900.
                    For Each screenX As Screen In Screen.AllScreens
                        intResolutionWidth += screenX.WorkingArea.Width
                        If intresolutionHeight = 0 Then
                            intresolutionHeight = screenX.WorkingArea.Height
                        ElseIf screenX.WorkingArea.Height < intresolutionHeight Then
                            intresolutionHeight = screenX.WorkingArea.Height
                        End If
                    Next
                    If (dNotePositionX + dNoteWidth) >= intResolutionWidth Then
                        dNotePositionX = intResolutionWidth - dNoteWidth
                    End If
                    If (dNotePositionY + dNoteHeight) >= intresolutionHeight Then
                        dNotePositionY = intresolutionHeight - dNoteHeight
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "ToolkitEvent_frmSubEntityItemEditSmartNotesOpen:ScreenMax")
                End Try

                ' Zero in either coordinate counts as no stored position, so a note saved exactly
                ' on the left or top edge opens at the default start position.
                If dNotePositionX <> 0 And dNotePositionY <> 0 Then
                    RememberLastPosition = False
                    Me.StartPosition = FormStartPosition.Manual
                    Me.Location = New System.Drawing.Point(dNotePositionX, dNotePositionY)
                End If
                ' Both dimensions must be nonzero; otherwise the size from SmartNotesDefault or
                ' the designer stays.
                If dNoteWidth <> 0 And dNoteHeight <> 0 Then
                    Me.Size = New System.Drawing.Size(dNoteWidth, dNoteHeight)
                End If
                ' StartPosition is applied when the form is first shown, so switching to
                ' CenterScreen here discards the stored location of a note that would not fit
                ' wholly on one screen.
                If IsOnScreen(Me) = False Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                End If

            Catch ex As Exception
                LogError.Write(ex, "frmSubEntityItemEditGallanex:Position")
            End Try

        Catch ex As Exception
            LogError.Write(ex, "frmSubEntityItemEditGallanex:RefrehsUI")
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the whole window rectangle lies inside the working area of a single
    ''' screen, so a window straddling two monitors or overlapping a taskbar counts as off screen.
    ''' </summary>
    Public Function IsOnScreen(ByVal form As Form) As Boolean
        ' Get the Rectangle for this window
        Dim screens As Screen() = Screen.AllScreens
        For Each oScreen As Screen In screens
            Dim formRectangle As New Rectangle(form.Left, form.Top, form.Width, form.Height)

            If oScreen.WorkingArea.Contains(formRectangle) Then

                Return True
            End If
        Next

        Return False
    End Function
    ''' <summary>
    ''' Each loss of focus saves the record. Clearing dragging and resizing stops a drag from
    ''' resuming when the mouse returns with the button still held.
    ''' </summary>
    Private Sub frmDeactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        SaveChanges()
        isActive = False
        resizing = False
        dragging = False
    End Sub
    Private Sub frmActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        isActive = True
    End Sub
    ''' <summary>
    ''' Shows the note modelessly, owned by the host window when there is one. Because Show returns
    ''' at once, the result is Cancel on every path. An out-of-memory error while showing is
    ''' reported to the user, who is pointed at large notes as the cause.
    ''' </summary>
    Public Function ShowEntity() As System.Windows.Forms.DialogResult
        Try
            If HostApplication IsNot Nothing Then
                Me.Show(CType(HostApplication, System.Windows.Forms.Form))
            Else
                MyBase.Show()
            End If
        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            LogError.Write(ex, "ShowEntity:System.Exception")
            Return Windows.Forms.DialogResult.Cancel
        End Try

        Return Windows.Forms.DialogResult.Cancel
    End Function
    ''' <summary>
    ''' Opacity is set to 1 first so the modal note starts fully visible whatever a fade timer left
    ''' behind; the dialog is owned by the host window when one is set.
    ''' </summary>
    Public Function ShowEntityDialog() As System.Windows.Forms.DialogResult
        Try
            Me.Opacity = 1
            If HostApplication IsNot Nothing Then
                Return Me.ShowDialog(CType(HostApplication, System.Windows.Forms.Form))
            Else
                Return Me.ShowDialog()
            End If
        Catch ex As System.FormatException
            ' If the user answers Yes, the dialog is shown again without an owner and Cancel is
            ' returned; No falls through to the Cancel at the end.
            If MessageBox.Show(ex.Message & vbCr & vbCr & "You can make changes in the designer to correct this issue." & vbCr & vbCr & "Load the form without data?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Try
                    Me.ShowDialog()
                Catch exx As Exception
                    LogError.Write(exx, "ShowEntityDialog:System.FormatException")
                End Try
                Return Windows.Forms.DialogResult.Cancel
            End If
        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            Return Windows.Forms.DialogResult.Cancel
        End Try
        Return Windows.Forms.DialogResult.Cancel
    End Function

#Region " Save "
    ''' <summary>
    ''' Exceptions from FormClose subscribers are logged so they cannot interrupt the close.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            RaiseEvent FormClose(sender, New EventArgs)
        Catch ex As Exception
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try
    End Sub

    Private Sub FormClosing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing

    End Sub

    ''' <summary>
    ''' Public entry point that forwards to the private SaveChanges and returns its result.
    ''' </summary>
    Public Function SaveChanges(ByVal lUpdate As Boolean) As Boolean
        Return SaveChanges()
    End Function

    ''' <summary>
    ''' Writes the controls back into the record and calls Update, returning False when the save is
    ''' skipped or fails.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Try
            ' btnDelete_Click sets Ignore, so a note being deleted is not written back by the
            ' Deactivate save that follows.
            If Me.DialogResult = Windows.Forms.DialogResult.Ignore Then
                Return False
            End If
            ' The record must be linked to at least one contact, company, group or opportunity
            ' before it is saved; otherwise the user is told and nothing is written.
            If SubEntityItem.GetContacts(Nothing) Is Nothing And _
                SubEntityItem.GetCompanies(Nothing) Is Nothing And _
                SubEntityItem.GetGroups(Nothing) Is Nothing And _
                SubEntityItem.GetOpportunities(Nothing) Is Nothing Then
                MessageBox.Show("Could not save changes at this time. Please attach at least one; contact, company, group or opportunity.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If SubEntityItem IsNot Nothing Then
                CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", Me.EntityManager).SetValue(SubEntityItem, ColorPickEdit1.Color.ToArgb)
                CustomSubEntity.GetFieldDescriptorByANYString("Private", Me.EntityManager).SetValue(SubEntityItem, chkPrivate.Checked)
                CustomSubEntity.GetFieldDescriptorByANYString("Note", Me.EntityManager).SetValue(SubEntityItem, NoteRTF)
                ' Geometry is stored only for a floating note, so docking does not overwrite the
                ' free position and size.
                If Not isDocked Then
                    CustomSubEntity.GetFieldDescriptorByANYString("NotePositionX", Me.EntityManager).SetValue(SubEntityItem, Me.Location.X)
                    CustomSubEntity.GetFieldDescriptorByANYString("NotePositionY", Me.EntityManager).SetValue(SubEntityItem, Me.Location.Y)
                    CustomSubEntity.GetFieldDescriptorByANYString("NoteWidth", Me.EntityManager).SetValue(SubEntityItem, Me.Size.Width)
                    CustomSubEntity.GetFieldDescriptorByANYString("NoteHeight", Me.EntityManager).SetValue(SubEntityItem, Me.Size.Height)

                End If
                ' With a Cancel result the values are still set on the record, but Update is not
                ' called.
                If Me.DialogResult <> Windows.Forms.DialogResult.Cancel Then
                    CType(SubEntityItem, MutableEntity).Update()
                End If
            End If

            Return True

        Catch ex As System.OutOfMemoryException
            MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Exception
            LogError.Write(ex, "SaveChanges")
            Return False
        End Try

    End Function
#End Region
#Region " Navigate "
#End Region
    ''' <summary>
    ''' Only raises the shared event, with this note as sender; any action on the notes is up to its
    ''' subscribers.
    ''' </summary>
    Private Sub btnHideAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHideAll.Click
        RaiseEvent btnHideAllClick(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' No is the default button, so pressing Enter keeps the note and returns focus to the editor.
    ''' On Yes, the current item is removed from the binding source, and Ignore then blocks the save
    ''' that deactivation would otherwise run.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If MessageBox.Show("Are you sure you want to delete?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Me.EntityBindingSource.Remove(Me.EntityBindingSource.Current)
                Me.DialogResult = Windows.Forms.DialogResult.Ignore
                Me.Close()
            Else
                RichEditControl1.Focus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnDelete_Click")
        End Try
    End Sub
    Friend _Tempheight As Integer = 0
    Friend _Tempwidth As Integer = 0
    Friend _TempX As Integer = 0
    Friend _TempY As Integer = 0
    Private _Color1 As Color = Color.AliceBlue
    Private _Color2 As Color = Color.LightBlue
    Private _draggable As Boolean = True
    Private Shared nShowTime As Integer = 50
    Private Shared nHideTime As Integer = 0
    Public Property Tempheight() As Integer
        Get
            Return Me._Tempheight
        End Get
        Set(ByVal Value As Integer)
            Me._Tempheight = Value
        End Set
    End Property
    Public Property TempWidth() As Integer
        Get
            Return Me._Tempwidth
        End Get
        Set(ByVal Value As Integer)
            Me._Tempwidth = Value
        End Set
    End Property
    Public Property TempX() As Integer
        Get
            Return Me._TempX
        End Get
        Set(ByVal Value As Integer)
            Me._TempX = Value
        End Set
    End Property
    Public Property TempY() As Integer
        Get
            Return Me._TempY
        End Get
        Set(ByVal Value As Integer)
            Me._TempY = Value
        End Set
    End Property
    ''' <summary>
    ''' Passes the editor's RTF straight through. The setter casts to String, so the stored Note
    ''' field value must be a string or Nothing.
    ''' </summary>
    Public Property NoteRTF() As Object
        Get
            Return RichEditControl1.RtfText

        End Get
        Set(ByVal Value As Object)
            RichEditControl1.RtfText = CType(Value, String)
        End Set

    End Property
    Private PreferencesSMT As Preferences_SmartNotes
    Private MinimumWidth As Integer = 200
    Private MinimumHeight As Integer = 175
    ''' <summary>
    ''' nDelayFade is in seconds. Values from 1 to 999 become the starter interval in milliseconds,
    ''' so 5 gives 5000, and any other value stops the starter so the note never fades on its own.
    ''' The show and hide timers start disabled.
    ''' </summary>
    Public Sub SmartNotesDefault(ByVal nDelayFade As Integer, ByVal Preferences As Preferences_SmartNotes)
        PreferencesSMT = Preferences
        Me.FormBorderStyle = FormBorderStyle.Sizable
        Me.Text = String.Empty
        Me.ControlBox = False

        If nDelayFade > 0 And nDelayFade < 1000 Then
            Me.tmrStarter.Interval = nDelayFade * 1000
        Else
            Me.tmrStarter.Stop()
        End If
        Me.tmrHide.Enabled = False
        Me.tmrShow.Enabled = False
        RichEditControl1.Focus()

        Try
            ' The preference only has to hold some text to apply the fixed 250 height or 400
            ' width. A lookup failure, for example Preferences being Nothing, is swallowed and
            ' leaves the designer size.
            If PreferencesSMT.GetValue("SmartNote.DefaultHeight") <> String.Empty Then
                Me.Height = 250
            End If
            If PreferencesSMT.GetValue("SmartNote.DefaultWidth") <> String.Empty Then
                Me.Width = 400
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Each tick lowers opacity by 0.01, so a full fade from 1 takes about 100 ticks of the timer's
    ''' interval; at zero the timers stop and the form closes.
    ''' </summary>
    Private Sub tmrHide_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrHide.Tick
        If Me.Opacity > 0 Then
            Me.Opacity = Me.Opacity - (1 * 0.01)
        Else
            tmrHide.Stop()
            CloseWindow()
        End If
    End Sub

    ''' <summary>
    ''' Raises opacity in 0.01 steps up to 0.99 and then hands over to tmrHide, so a note faded in
    ''' this way fades back out.
    ''' </summary>
    Private Sub tmrShow_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrShow.Tick
        If Me.Opacity < 0.99 Then
            Me.Opacity = Me.Opacity + (1 * 0.01)
        Else
            tmrShow.Stop()
            tmrHide.Start()
        End If
    End Sub

    ''' <summary>
    ''' Fires after the delay set in SmartNotesDefault and starts the fade-out.
    ''' </summary>
    Private Sub tmrStarter_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStarter.Tick
        tmrHide.Start()
    End Sub

    ''' <summary>
    ''' All three timers are stopped before Close so that no further tick can act on a closing form.
    ''' </summary>
    Private Sub CloseWindow()
        Try
            tmrHide.Stop()

            tmrShow.Stop()

            tmrStarter.Stop()

            Me.Close()
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Called when a drag starts: stopping the timers and restoring full opacity keeps a fading
    ''' note on screen once the user grabs it.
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

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Recolours the window at once; the colour reaches the record only when SaveChanges reads
    ''' ColorPickEdit1.Color.
    ''' </summary>
    Private Sub ColorPickEdit1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPickEdit1.EditValueChanged
        SetNoteColor(ColorPickEdit1.Color)
    End Sub

    ''' <summary>
    ''' Hovering darkens the hide button one 0.07 step below the top panel, and leaving restores the
    ''' panel colour.
    ''' </summary>
    Private Sub btnDelete_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHideAll.MouseEnter
        btnHideAll.BackColor = Lighten(pnltop.BackColor, -0.07)
    End Sub

    Private Sub btnDelete_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHideAll.MouseLeave
        btnHideAll.BackColor = pnltop.BackColor
    End Sub

    ''' <summary>
    ''' Gives the colour picker the same hover shading as the hide button.
    ''' </summary>
    Private Sub ColorPickEdit1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPickEdit1.MouseEnter
        ColorPickEdit1.BackColor = Lighten(pnltop.BackColor, -0.07)
    End Sub

    Private Sub ColorPickEdit1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPickEdit1.MouseLeave
        ColorPickEdit1.BackColor = pnltop.BackColor
    End Sub


#Region " Drag & Resize "
    ''' <summary>
    ''' dragging is set only by a left-button press on the top panel. It is cleared on release, on
    ''' any move without the left button held, and on deactivation.
    ''' </summary>
    Private dragging As Boolean = False
    Private resizing As Boolean = False
    Private start_point As New Point(0, 0)
    Private ShowLocation As New Point(0, 0)
    Private ShowSize As New Point(0, 0)
    Private ShowHidden As Boolean = False
    ''' <summary>
    ''' The top panel serves as the title bar, so its mouse events are forwarded to the form-level
    ''' drag handlers.
    ''' </summary>
    Private Sub pnltop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnltop.MouseDown
        Form_MouseDown(sender, e)
    End Sub

    Private Sub pnltop_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnltop.MouseUp
        Form_MouseUp(sender, e)
    End Sub

    Private Sub pnltop_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnltop.MouseMove
        Form_MouseMove(sender, e)
    End Sub

    ''' <summary>
    ''' Starts a drag from the top panel. start_point is kept as the offset from the window's outer
    ''' corner, not the panel's client corner, because Location is set in outer-window coordinates.
    ''' With a sizable border and no title bar, e = (50, 10) and a frame border of 4 give
    ''' start_point = (54, 14).
    ''' </summary>
    Private Sub Form_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            ' Presses that come from a SplitContainerControl are excluded, so pressing on a
            ' splitter never starts a window drag.
            If Not TypeOf (sender) Is DevExpress.XtraEditors.SplitContainerControl Then
                dragging = True
                If (Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None) Then
                    start_point = New Point(e.X, e.Y)
                Else
                    start_point = New Point(e.X + SystemInformation.FrameBorderSize.Width, _
                        e.Y + SystemInformation.FrameBorderSize.Width)
                End If
                StickWindow()
            Else
                dragging = False
            End If

        Else
            dragging = False
        End If   ' Button.Left
    End Sub

    Private Sub Form_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        dragging = False
    End Sub

    ''' <summary>
    ''' Moves the window so the grabbed point stays under the cursor: the pointer is converted to
    ''' screen coordinates and start_point is subtracted. A screen point of (600, 300) with
    ''' start_point (54, 14) puts the window at (546, 286).
    ''' </summary>
    Private Sub Form_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim mouse_loc As Point
        Dim frame_loc As Point
        Dim new_loc As Point

        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            If dragging And Not resizing Then
                mouse_loc = New Point(e.X, e.Y)

                frame_loc = PointToScreen(mouse_loc)

                ' Move the form.
                new_loc = New Point(frame_loc.X - start_point.X, _
                    frame_loc.Y - start_point.Y)
                Location = new_loc
            End If
        Else
            ' A move without the left button held ends the drag, even if the release happened
            ' where no MouseUp was received.
            dragging = False
        End If   ' Button.Left
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Signature used by FormOpen and FormClose; it has the same sender and EventArgs pair as
    ''' EventHandler.
    ''' </summary>
    Public Delegate Sub CustomSubEntityUIEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
End Class
