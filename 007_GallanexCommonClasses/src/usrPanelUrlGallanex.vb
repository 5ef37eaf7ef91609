' A user control with a title bar and two links, help and video, that open a help page through the
' shell and show rich tooltips when hovered. Entering the control or its title bar darkens the
' title bar and can swap the title for a hover text. Leaving restores both unless the pointer has
' only moved onto a child. All three click handlers launch the same address, built by joining
' PanelHelpURL and PanelHelpPageID. The constructor must run InitializeComponent before it touches
' any designer control.
Imports System.Windows.Forms
Public Class usrPanelUrlGallanex
    ''' <summary>
    ''' The enter and leave handlers switch pnlTitlebar between these two greys; the selected one
    ''' (227) is slightly darker than the unselected one (237).
    ''' </summary>
    Private ColorTitleSelected As Color = Color.FromArgb(227, 227, 227)

    Private ColorTitleUnSelected As Color = Color.FromArgb(237, 237, 237)

    Private _PanelHelpURL As String = "http://www.helpdesk.example/HelpConsole2008/Suite/default.aspx"

    ''' <summary>
    ''' This is appended as is to PanelHelpURL at click time, so with the default nothing follows
    ''' the equals sign in the launched address.
    ''' </summary>
    Private _PanelHelpPageID As String = "?pageid="

    ''' <summary>
    ''' When this is left empty, the enter handler keeps the normal title.
    ''' </summary>
    Private _PanelTitleHover As String = String.Empty
    Private _PanelTooltip As String = String.Empty
    Private _PanelTitle As String = "Panel Title"

    Private _PanelShowTitle As Boolean = True
    Private _PanelShowHelp As Boolean = True
    Private _PanelShowVideo As Boolean = True

    ''' <summary>
    ''' Each of the three show setters pushes its value straight to a child control's Visible, so
    ''' they rely on InitializeComponent having already created llHelp, llPlayVideo and
    ''' llblPanelTitle.
    ''' </summary>
    <ComponentModel.DefaultValue(True), ComponentModel.Browsable(True), ComponentModel.Category("Custom")> Public Property PanelShowHelp() As Boolean
        Get
            Return _PanelShowHelp
        End Get
        Set(ByVal value As Boolean)
            _PanelShowHelp = value
            llHelp.Visible = value
            Invalidate()
        End Set
    End Property

    <ComponentModel.DefaultValue(True), ComponentModel.Browsable(True), ComponentModel.Category("Custom")> Public Property PanelShowVideo() As Boolean
        Get
            Return _PanelShowVideo
        End Get
        Set(ByVal value As Boolean)
            _PanelShowVideo = value
            llPlayVideo.Visible = value
            Invalidate()
        End Set
    End Property

    <ComponentModel.DefaultValue(True), ComponentModel.Browsable(True), ComponentModel.Category("Custom")> Public Property PanelShowTitle() As Boolean
        Get
            Return _PanelShowTitle
        End Get
        Set(ByVal value As Boolean)
            _PanelShowTitle = value
            llblPanelTitle.Visible = value
            Invalidate()
        End Set
    End Property

    <ComponentModel.DefaultValue("Panel Title"), ComponentModel.Browsable(True), ComponentModel.Category("Custom")> Public Property PanelTitle() As String
        Get
            Return _PanelTitle
        End Get
        Set(ByVal value As String)
            _PanelTitle = value
            llblPanelTitle.Text = value
            Invalidate()
        End Set
    End Property

    <ComponentModel.DefaultValue(""), ComponentModel.Browsable(True), ComponentModel.Category("Custom")> _
    Public Property PanelTitleHover As String
        Get
            Return _PanelTitleHover
        End Get
        Set(value As String)
            _PanelTitleHover = value
        End Set
    End Property

    ''' <summary>
    ''' This is the body text for both link tooltips; while it is empty, each link falls back to its
    ''' own built-in sentence.
    ''' </summary>
    <ComponentModel.DefaultValue(""), ComponentModel.Browsable(True), ComponentModel.Category("Custom")> _
    Public Property PanelTooltip As String
        Get
            Return _PanelTooltip
        End Get
        Set(value As String)
            _PanelTooltip = value
        End Set
    End Property

    <ComponentModel.DefaultValue("http://www.helpdesk.example/HelpConsole2008/Suite/default.aspx"), ComponentModel.Browsable(True), ComponentModel.Category("Custom")> _
    Public Property PanelHelpURL() As String
        Get
            Return _PanelHelpURL
        End Get
        Set(ByVal value As String)
            ' Empty assignments are ignored, so the setter never clears the address. Because VB's
            ' string equality treats Nothing as empty, Nothing is ignored too.
            If Not (value = String.Empty) Then
                _PanelHelpURL = value
            End If
        End Set
    End Property

    <ComponentModel.DefaultValue("?pageid="), ComponentModel.Browsable(True), ComponentModel.Category("Custom")> _
    Public Property PanelHelpPageID() As String
        Get
            Return _PanelHelpPageID
        End Get
        Set(ByVal value As String)
            If Not (value = String.Empty) Then
                _PanelHelpPageID = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' A fresh tooltip is built on every hover. The header is the panel title and the body is
    ''' PanelTooltip; the footer text and image depend on which link raised the event. The tip is
    ''' shown near the cursor for 2500 ms, and any exception just means no tip appears.
    ''' </summary>
    Private Sub Tooltip_MouseHover(sender As Object, e As System.EventArgs)
        Try

            Dim stsTool As New Janus.Windows.Common.SuperTipSettings
            Dim point As Point

            ' Get the control that activated the tooltip
            With stsTool
                .HeaderText = Me.PanelTitle
                .Text = Me.PanelTooltip

                ' This is a late-bound read of the sender's Name, so the cases must match the
                ' designer names exactly. A sender with any other name gets only the header and
                ' body.
                Select Case sender.name
                    Case "llPlayVideo"
                        ' Falls back while PanelTooltip is empty, its default.
                        If (.Text = String.Empty) Then
                            .Text = "Use this button to open a short help video called a 'Snapinar.'"
                        End If
                        .FooterText = ("Click the button to play")

                        .FooterImage = ImageList1.Images("Video.jpg")

                    Case "llHelp"
                        If (.Text = String.Empty) Then
                            .Text = "Use this button to go to the on-line help. Requires internet connetction."
                        End If
                        .FooterText = ("Click the button to open")

                        .FooterImage = ImageList1.Images("help.bmp")

                End Select

                .WordWrap = True
            End With ' stsTool

            ' Offset the origin of the tooltip
            ' so it's close to the mouse
            point = Cursor.Position

            ' For example, a cursor at screen point (400,300) places the tip at (405,310).
            point.X += 5
            point.Y += 10

            JanusSuperTip1.Show(stsTool, point, 2500)
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' InitializeComponent must come first, because the lines after it use pnlTitlebar,
    ''' llblPanelTitle and both links.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        pnlTitlebar.BackColor = ColorTitleUnSelected
        llblPanelTitle.Text = _PanelTitle

        AddHandler llHelp.MouseHover, AddressOf Tooltip_MouseHover
        AddHandler llPlayVideo.MouseHover, AddressOf Tooltip_MouseHover

    End Sub
    ''' <summary>
    ''' This handles entry into both the control itself and its title bar. The colour check avoids a
    ''' repeated repaint when the pointer moves from one to the other.
    ''' </summary>
    Protected Sub pnlFill_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter, pnlTitlebar.MouseEnter

        If Not PanelTitleHover = String.Empty Then
            llblPanelTitle.Text = PanelTitleHover
        End If

        If Not pnlTitlebar.BackColor = ColorTitleSelected Then
            pnlTitlebar.BackColor = ColorTitleSelected
            Invalidate()
        End If
    End Sub

    Protected Sub pnlTitlebar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTitlebar.MouseLeave, MyBase.MouseLeave

        ' The screen cursor is turned into client coordinates to find the direct child under the
        ' pointer; the result is Nothing when the pointer is outside every child.
        Dim c As Control = GetChildAtPoint(PointToClient(Cursor.Position))
        Dim bUnselect As Boolean = False

        'So we have a control other than the underlying panel
        If c Is Nothing Then
            bUnselect = True
        Else
            ' When the control itself raised the leave, a recursive search by name decides it. If
            ' the pointer is over a child such as pnlTitlebar, the highlight stays; if no control
            ' of that name is found, it clears.
            If TypeOf sender Is usrPanelUrlGallanex Then
                If CType(sender, usrPanelUrlGallanex).Controls.Find(c.Name, True).Length = 0 Then
                    bUnselect = True
                End If
            Else
                ' When the title bar raised the leave and the pointer sits over a child, the
                ' highlight is kept. Any other sender clears it.
                If sender.name = "pnlTitlebar" Then
                    bUnselect = False
                Else
                    bUnselect = True
                End If
            End If
        End If
        ' Unselecting restores both the pale colour and the normal title, undoing everything the
        ' enter handler did.
        If bUnselect Then
            pnlTitlebar.BackColor = ColorTitleUnSelected
            llblPanelTitle.Text = PanelTitle
            Invalidate()
        End If

    End Sub

    Private Sub llblPanelTitle_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblPanelTitle.LinkClicked

        ' The URL goes to the shell, so the system's default handler opens it.
        System.Diagnostics.Process.Start(PanelHelpURL & PanelHelpPageID)

    End Sub

    ''' <summary>
    ''' The video link opens the same address as the help and title links, not a separate one.
    ''' </summary>
    Private Sub llPlayVideo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llPlayVideo.Click
        System.Diagnostics.Process.Start(PanelHelpURL & PanelHelpPageID)
    End Sub

    Private Sub llHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llHelp.Click
        System.Diagnostics.Process.Start(PanelHelpURL & PanelHelpPageID)
    End Sub
End Class
