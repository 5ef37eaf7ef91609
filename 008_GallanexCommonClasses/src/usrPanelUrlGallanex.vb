' Shows a titled panel whose title link, help link and video link all open an online help page,
' with optional hover highlighting of the title bar. Property setters store a value, push it onto
' the child controls (title label and the two links) and repaint, and Paint draws the border from
' BorderColor. With PanelHotTrack on, entering the panel or title bar switches to
' ColorTitleSelected and the hover title, and leaving restores them unless the cursor is still
' over a child. Hovering either link shows a Janus super tip built from the title and tooltip
' text.
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls

Public Class usrPanelUrlGallanex


    ''' <summary>
    ''' All three colours start as the same light grey, so hot tracking shows no visible change
    ''' until ColorTitleSelected is set to something else.
    ''' </summary>
    Private _ColorTitleSelected As Color = Color.FromArgb(240, 240, 240)
    Private _ColorTitleUnSelected As Color = Color.FromArgb(240, 240, 240)
    Private _BorderColor As Color = Color.FromArgb(240, 240, 240)
    ''' <summary>
    ''' Clicks append PanelHelpPageID straight onto this, so the base must end where the page query
    ''' begins.
    ''' </summary>
    Private _PanelHelpURL As String = "http://help.example/HelpConsole2014/Impact/"
    Private _PanelHelpPageID As String = "?pageid="
    Private _PanelTitleHover As String = String.Empty
    Private _PanelTooltip As String = String.Empty
    Private _PanelTitle As String = String.Empty
    Private _PanelShowTitle As Boolean = True
    Private _PanelHotTrack As Boolean = False
    Private _PanelShowHelp As Boolean = False
    Private _PanelShowVideo As Boolean = False
#Region "Property Methods"
    <DefaultValue(GetType(SystemColors), "ControlLight")>
    <System.ComponentModel.Browsable(True)>
    Public Property ColorTitleSelected() As Color
        Get
            Return Me._ColorTitleSelected
        End Get
        Set(ByVal value As Color)
            Me._ColorTitleSelected = value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(SystemColors), "ControlLight")>
    <System.ComponentModel.Browsable(True)>
    Public Property ColorTitleUnSelected() As Color
        Get
            Return Me._ColorTitleUnSelected
        End Get
        Set(ByVal value As Color)
            Me._ColorTitleUnSelected = value
            Me.Invalidate()
        End Set
    End Property

    <DefaultValue(GetType(SystemColors), "Control")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property BorderColor() As Color
        Get
            Return Me._BorderColor
        End Get
        Set(ByVal value As Color)
            Me._BorderColor = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <DefaultValue(False)> _
    Public Property PanelShowHelp() As Boolean
        Get
            Return Me._PanelShowHelp
        End Get
        Set(ByVal value As Boolean)
            Me._PanelShowHelp = value
            ' Only the link's visibility changes; its hover tip and click handler stay wired.
            Me.llHelp.Visible = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <DefaultValue(False)> _
    Public Property PanelShowVideo() As Boolean
        Get
            Return Me._PanelShowVideo
        End Get
        Set(ByVal value As Boolean)
            Me._PanelShowVideo = value
            Me.llPlayVideo.Visible = value
            Me.Invalidate()
        End Set
    End Property
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <DefaultValue(True)> _
    Public Property PanelShowTitle() As Boolean
        Get
            Return Me._PanelShowTitle
        End Get
        Set(ByVal value As Boolean)
            Me._PanelShowTitle = value
            Me.llblPanelTitle.Visible = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <DefaultValue(False)> _
    Public Property PanelHotTrack() As Boolean
        Get
            Return Me._PanelHotTrack
        End Get
        Set(ByVal value As Boolean)
            ' Only the mouse enter and leave handlers read this; turning it off while the title is
            ' highlighted keeps the highlight, because the leave handler then returns early.
            Me._PanelHotTrack = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <DefaultValue("")> _
    Public Property [PanelTitle]() As String
        Get
            Return Me._PanelTitle
        End Get
        Set(ByVal value As String)
            ' This is also the text restored on mouse leave after a hover title was shown.
            Me._PanelTitle = value
            Me.llblPanelTitle.Text = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <DefaultValue("")> _
    Public Property [PanelTitleHover]() As String
        Get
            Return Me._PanelTitleHover
        End Get
        Set(ByVal value As String)
            ' Stored only; shown in place of the title while hot tracking is active, and an empty
            ' value keeps the normal title.
            Me._PanelTitleHover = value
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <DefaultValue("")> _
    Public Property [PanelTooltip]() As String
        Get
            Return Me._PanelTooltip
        End Get
        Set(ByVal value As String)
            ' Becomes the body of the super tip; when empty, each link supplies its own default
            ' text.
            Me._PanelTooltip = value
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    <DefaultValue("http://help.example/HelpConsole2014/Impact/")> _
    Public Property [PanelHelpURL]() As String
        Get
            Return Me._PanelHelpURL
        End Get
        Set(ByVal value As String)
            ' Empty resets to the built-in address rather than storing nothing; VB string
            ' comparison treats Nothing as empty too, so Nothing also resets.
            If value = String.Empty Then
                Me._PanelHelpURL = "http://help.example/HelpConsole2014/Impact/"
            Else
                Me._PanelHelpURL = value
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
   <System.ComponentModel.Browsable(True)> _
   <DefaultValue("?pageid=")> _
    Public Property [PanelHelpPageID]() As String
        Get
            Return Me._PanelHelpPageID
        End Get
        Set(ByVal value As String)
            ' Empty or Nothing is ignored and the previous value kept, e.g. setting "" leaves
            ' "?pageid=", unlike PanelHelpURL, which resets.
            If value <> String.Empty Then
                Me._PanelHelpPageID = value
            End If

        End Set
    End Property
#End Region

    ''' <summary>
    ''' Serves MouseHover for both links, wired in New, and chooses the footer by the sender's Name
    ''' through late binding.
    ''' </summary>
    Private Sub Tooltip_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim Location As Point
            Dim myST As New Janus.Windows.Common.SuperTipSettings
            myST.HeaderText = Me.PanelTitle
            myST.Text = Me.PanelTooltip

            ' A sender with any other name keeps the header and text but gets no footer.
            Select Case sender.name
                Case "llPlayVideo"
                    If myST.Text = String.Empty Then
                        myST.Text = "Use this button to open a short help video called a 'Snapinar.'"
                    End If
                    myST.FooterText = "Click the button to play"
                    myST.FooterImage = Me.ImageList1.Images("Video.jpg")
                Case "llHelp"
                    If myST.Text = String.Empty Then
                        myST.Text = "Use this button to go to the on-line help. Requires internet connetction."
                    End If
                    myST.FooterText = "Click the button to open"
                    myST.FooterImage = Me.ImageList1.Images("help.bmp")
            End Select
            myST.WordWrap = True
            ' Screen coordinates, offset so the tip sits below and to the right of the cursor,
            ' e.g. a cursor at (100,200) shows the tip at (105,210).
            Location = Windows.Forms.Cursor.Position
            Location.X += 5
            Location.Y += 10
            ' Any error while building or showing the tip is swallowed, so hovering never raises.
            Me.JanusSuperTip1.Show(myST, Location, 2500)
        Catch ex As Exception

        End Try
    End Sub

    Sub New()
        MyBase.New()
        InitializeComponent()
        ' The title bar starts in the unselected colour; later changes to ColorTitleUnSelected
        ' only appear at the next hot-tracked mouse leave.
        Me.pnlTitlebar.BackColor = Me.ColorTitleUnSelected

        ' Wired here instead of with Handles so that one method serves both links.
        AddHandler llHelp.MouseHover, AddressOf Tooltip_MouseHover
        AddHandler llPlayVideo.MouseHover, AddressOf Tooltip_MouseHover

    End Sub


#Region "Event Handlers" 'We need to add handles for when the mouse enters or leaves any of the named controls.

    ''' <summary>
    ''' Every control added to this panel sends the title bar to the back of the z-order again.
    ''' </summary>
    Private Sub ddd() Handles Me.ControlAdded
        pnlTitlebar.SendToBack()
    End Sub

    Protected Sub pnlFill_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTitlebar.MouseEnter, Me.MouseEnter
        If Me.PanelHotTrack = False Then Exit Sub
        If Me.PanelTitleHover <> String.Empty Then
            Me.llblPanelTitle.Text = Me.PanelTitleHover
        End If
        ' Sets the colour only when it differs, so repeated enter events do not repaint.
        If Me.pnlTitlebar.BackColor <> Me.ColorTitleSelected Then
            Me.pnlTitlebar.BackColor = Me.ColorTitleSelected
            Me.Invalidate()
        End If

    End Sub

    Protected Sub pnlTitlebar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTitlebar.MouseLeave, Me.MouseLeave
        If Me.PanelHotTrack = False Then Exit Sub
        Dim ctl As Control
        ' The cursor is mapped to client coordinates; GetChildAtPoint gives the direct child under
        ' it, or Nothing over bare panel or outside it.
        ctl = Me.GetChildAtPoint(Me.PointToClient(Cursor.Position))


        ' Leaving the panel onto one of its own children keeps the highlight, since Controls.Find
        ' searches recursively by name and finds it. Leaving the title bar keeps it too while the
        ' cursor is still over any child. Leaving any other sender, or leaving to bare panel or
        ' outside, restores the colour and title.
        Dim restore As Boolean = False
        If ctl Is Nothing Then
            restore = True
        Else
            If TypeOf sender Is usrPanelUrlGallanex Then
                If CType(sender, usrPanelUrlGallanex).Controls.Find(ctl.Name, True).Length = 0 Then
                    restore = True
                End If
            ElseIf sender.name = "pnlTitlebar" Then
                restore = False
            Else
                restore = True
            End If
        End If

        If restore Then
            Me.pnlTitlebar.BackColor = Me.ColorTitleUnSelected
            Me.llblPanelTitle.Text = Me.PanelTitle
            Me.Invalidate()

        End If

    End Sub

    ''' <summary>
    ''' All three open PanelHelpURL followed by PanelHelpPageID through the shell's default handler.
    ''' </summary>
    Private Sub llblPanelTitle_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblPanelTitle.LinkClicked
        ' With the default values, this opens the base address ending in "?pageid=", with no page
        ' number after it.
        System.Diagnostics.Process.Start(Me.PanelHelpURL & Me.PanelHelpPageID)
    End Sub
    Private Sub llPlayVideo_Click(sender As Object, e As System.EventArgs) Handles llPlayVideo.Click
        System.Diagnostics.Process.Start(Me.PanelHelpURL & Me.PanelHelpPageID)
    End Sub
    Private Sub llHelp_Click(sender As Object, e As System.EventArgs) Handles llHelp.Click
        System.Diagnostics.Process.Start(Me.PanelHelpURL & Me.PanelHelpPageID)
    End Sub

    Private Sub mybase_Paint(ByVal sender As Object, _
      ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim graphicsObj As Graphics = e.Graphics
        Using myPen As New Pen(Me.BorderColor)
            ' The rectangle is one pixel smaller than the control because DrawRectangle extends
            ' one pixel past its size; e.g. a 200x100 panel gives 199x99, covering pixels 0 to 199
            ' and 0 to 99.
            graphicsObj.DrawRectangle(myPen, New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
        End Using
    End Sub

#End Region
End Class
