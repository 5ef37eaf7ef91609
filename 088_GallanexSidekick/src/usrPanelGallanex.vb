' Provides a panel with a title bar that highlights on mouse entry and offers help and video
' links. Designer-visible properties hold the title text, hover text, tooltip text, visibility
' flags and the help address. The mouse enter and leave handlers swap the title text, show or hide
' the two link buttons and switch the title bar colour. Hovering either button shows a rich
' tooltip, and clicking the title or a button starts a process on the help address.
Imports System.ComponentModel

Public Class usrPanelGallanex
    Inherits System.Windows.Forms.Panel
    ''' <summary>
    ''' The highlighted title bar colour (227 grey) is slightly darker than the resting colour (237
    ''' grey).
    ''' </summary>
    Private ColorTitleSelected As System.Drawing.Color = System.Drawing.Color.FromArgb(227, 227, 227)
    Private ColorTitleUnSelected As System.Drawing.Color = System.Drawing.Color.FromArgb(237, 237, 237)

    ''' <summary>
    ''' The button clicks join this base address and the page suffix below; the title link uses the
    ''' base alone.
    ''' </summary>
    Private _PanelHelpURL As String = "http://help.example/HelpConsole2008/Suite/default.aspx"
    Private _PanelHelpPageID As String = "?pageid="
    Private _PanelTitleHover As String = String.Empty
    Private _PanelTooltip As String = String.Empty
    Private _PanelTitle As String = String.Empty
    Private _PanelShowTitle As Boolean = True
    Private _PanelShowHelp As Boolean = True
    Private _PanelShowVideo As Boolean = True
#Region "Properties"
    ''' <summary>
    ''' The show flags are only read when the mouse enters, so a change appears on the next entry,
    ''' not at once.
    ''' </summary>
    <DefaultValue(True), Browsable(True)> _
       Public Property PanelShowHelp() As Boolean
        Get
            Return _PanelShowHelp
        End Get
        Set(ByVal value As Boolean)
            _PanelShowHelp = value
        End Set
    End Property
    <DefaultValue(True), Browsable(True)> _
    Public Property PanelShowVideo() As Boolean
        Get
            Return _PanelShowVideo
        End Get
        Set(ByVal value As Boolean)
            _PanelShowVideo = value
        End Set
    End Property
    <DefaultValue(True), Browsable(True)> _
    Public Property PanelShowTitle() As Boolean
        Get
            Return _PanelShowTitle
        End Get
        Set(ByVal value As Boolean)
            _PanelShowTitle = value
        End Set
    End Property
    <DefaultValue(""), Browsable(True)> _
    Public Property PanelTitle() As String
        Get
            Return _PanelTitle
        End Get
        Set(ByVal value As String)
            _PanelTitle = value
            ' Pushes the title straight to the label; mouse leave restores the label from this
            ' value after hover text has replaced it.
            llblPanelTitle.Text = value
        End Set
    End Property
    <DefaultValue(""), Browsable(True)> _
    Public Property PanelTitleHover() As String
        Get
            Return _PanelTitleHover
        End Get
        Set(ByVal value As String)
            _PanelTitleHover = value
        End Set
    End Property
    <DefaultValue(""), Browsable(True)> _
         Public Property PanelTooltip() As String
        Get
            Return _PanelTooltip
        End Get
        Set(ByVal value As String)
            _PanelTooltip = value
        End Set
    End Property
    <DefaultValue("http://help.example/HelpConsole2008/Suite/default.aspx"), Browsable(True)> _
    Public Property PanelHelpURL() As String
        Get
            Return _PanelHelpURL
        End Get
        Set(ByVal value As String)
            ' An empty assignment is ignored, so the address can never be cleared and keeps its
            ' previous value.
            If value <> String.Empty Then
                _PanelHelpURL = value
            End If
        End Set
    End Property
    <DefaultValue("?pageid="), Browsable(True)> _
        Public Property PanelHelpPageID() As String
        Get
            Return _PanelHelpPageID
        End Get
        Set(ByVal value As String)
            ' Same empty-string guard as the address: setting an empty suffix keeps the previous
            ' one.
            If value <> String.Empty Then
                _PanelHelpPageID = value
            End If
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Builds a tooltip for whichever link button raised the hover, headed by the panel title.
    ''' </summary>
    Private Sub Tooltip_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            'Local declarations
            Dim tipSettings As Janus.Windows.Common.SuperTipSettings
            Dim defLocation As Point
            tipSettings = New Janus.Windows.Common.SuperTipSettings
            tipSettings.HeaderText = PanelTitle
            tipSettings.Text = PanelTooltip
            ' The button-specific text, footer and image are only used when no panel tooltip is
            ' set; a set tooltip is shown unchanged for both buttons.
            If tipSettings.Text = String.Empty Then
                ' The sender's control name picks the text, so renaming either button drops it to
                ' the empty Case Else.
                Select Case CType(sender, Object).name
                    Case "llPlayVideo"
                        tipSettings.Text = "Use this button to open a short help video called a 'Snapinar.'"
                        tipSettings.FooterText = "Click the button to play"
                        tipSettings.FooterImage = ImageList1.Images("Video.jpg")
                    Case "llHelp"
                        tipSettings.Text = "Use this button to go to the on-line help. Requires internet connetction."
                        tipSettings.FooterText = "Click the button to open"
                        tipSettings.FooterImage = ImageList1.Images("help.bmp")
                    Case Else

                End Select
            End If
            tipSettings.WordWrap = True
            ' Places the tip 5 pixels right of and 10 pixels below the cursor and shows it for
            ' 5000 ms.
            defLocation = New Point(System.Windows.Forms.Cursor.Position)
            defLocation.X += 5
            defLocation.Y += 10
            JanusSuperTip1.Show(tipSettings, defLocation, 5000)
        Catch ex As Exception

        End Try
    End Sub
   
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pnlTitlebar.BackColor = ColorTitleUnSelected
        ' Both buttons share one hover handler, which tells them apart by the sender's name.
        AddHandler llHelp.MouseHover, AddressOf Tooltip_MouseHover
        AddHandler llPlayVideo.MouseHover, AddressOf Tooltip_MouseHover

    End Sub
    ''' <summary>
    ''' Runs for both the panel and its title bar, showing the hover title and the buttons allowed
    ''' by the show flags.
    ''' </summary>
    Protected Sub pnlFill_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter, pnlTitlebar.MouseEnter
        'Highlight the title bar

        If PanelTitleHover <> String.Empty Then
            llblPanelTitle.Text = PanelTitleHover
        End If
        llPlayVideo.Visible = PanelShowVideo

        llHelp.Visible = PanelShowHelp

        ' Only repaints when the colour actually changes, so repeated enter events cost no redraw.
        If pnlTitlebar.BackColor <> ColorTitleSelected Then
            pnlTitlebar.BackColor = ColorTitleSelected
            Me.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' A leave event also fires when the cursor moves onto a child control, so the control under
    ''' the cursor decides whether the highlight is reset.
    ''' </summary>
    Protected Sub pnlTitlebar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTitlebar.MouseLeave, Me.MouseLeave
        'If mouse leaves any kids then trigger the event
        Dim HackyControlChildren As Control = GetChildAtPoint(PointToClient(System.Windows.Forms.Cursor.Position))
        Dim IsChild As Boolean = False

        ' No child under the cursor means the pointer left the panel area, so the highlight is
        ' reset.
        If HackyControlChildren Is Nothing Then
            IsChild = True
        ElseIf TypeOf sender Is usrPanelGallanex Then
            ' For the panel itself, the highlight is reset only if no control with that child's
            ' name is found among its descendants.
            If (CType(sender, usrPanelGallanex).Controls.Find(HackyControlChildren.Name, True).Length = 0) Then
                IsChild = True
            End If
        ElseIf sender.name = "pnlTitlebar" Then
            IsChild = False
        Else
            IsChild = True

        End If

        ' Resetting restores the resting colour and the plain title and hides both buttons
        ' regardless of the show flags.
        If IsChild = True Then
            pnlTitlebar.BackColor = ColorTitleUnSelected
            llblPanelTitle.Text = PanelTitle
            llPlayVideo.Visible = False
            llHelp.Visible = False
            Me.Invalidate()
        End If
    End Sub
    Private Sub llblPanelTitle_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblPanelTitle.LinkClicked
        System.Diagnostics.Process.Start(PanelHelpURL)
    End Sub
    Private Sub llPlayVideo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llPlayVideo.Click
        ' With the defaults this opens the base address followed by the page suffix and no id
        ' value.
        System.Diagnostics.Process.Start(PanelHelpURL + PanelHelpPageID)

    End Sub
    Private Sub llHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llHelp.Click
        System.Diagnostics.Process.Start(PanelHelpURL + PanelHelpPageID)

    End Sub
End Class
