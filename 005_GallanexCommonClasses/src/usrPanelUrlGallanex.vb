' A bordered panel with a title bar, a title link and help and video links. Every link click opens
' the same help address, built by joining PanelHelpURL and PanelHelpPageID at click time. Property
' setters store into backing fields, push the value to the matching child control and repaint.
' Hovering either link builds a tooltip near the cursor. With PanelHotTrack on, entering the panel
' or title bar swaps in the selected colour and hover title, and leaving restores them only when
' the cursor has not just moved onto a child.
Option Explicit On

Public Class usrPanelUrlGallanex

    ''' <summary>
    ''' All three colours start as the same grey (240,240,240), so hot tracking shows no visible
    ''' colour change until at least one of them is set.
    ''' </summary>
    Dim _ColorTitleSelected As System.Drawing.Color = System.Drawing.Color.FromArgb(CType(240, Byte), CType(240, Byte), CType(240, Byte))
    Dim _ColorTitleUnSelected As System.Drawing.Color = System.Drawing.Color.FromArgb(CType(240, Byte), CType(240, Byte), CType(240, Byte))
    Dim _BorderColor As System.Drawing.Color = System.Drawing.Color.FromArgb(CType(240, Byte), CType(240, Byte), CType(240, Byte))
    Dim _PanelHelpURL As String = "https://www.support.example/Support/"
    Dim _PanelHelpPageID As String = "?pageid="
    ''' <summary>
    ''' An empty value means the title text is left unchanged on hover.
    ''' </summary>
    Dim _PanelTitleHover As String = String.Empty
    ''' <summary>
    ''' An empty value makes each link's tooltip fall back to its own built-in text.
    ''' </summary>
    Dim _PanelTooltip As String = String.Empty
    Dim _PanelTitle As String = "Panel Title"
    Dim _PanelShowTitle As Boolean = True
    Dim _PanelHotTrack As Boolean = False
    Dim _PanelShowHelp As Boolean = True
    Dim _PanelShowVideo As Boolean = True

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        pnlTitlebar.BackColor = Me.ColorTitleUnSelected
        ' Both links share one hover handler, which branches on the sender's control name.
        AddHandler Me.llHelp.MouseHover, AddressOf Tooltip_MouseHover
        AddHandler Me.llPlayVideo.MouseHover, AddressOf Tooltip_MouseHover
    End Sub

    ''' <summary>
    ''' Each time a child is added, the title bar goes back to the bottom of the z-order, so later
    ''' children stack in front of it.
    ''' </summary>
    Private Sub ddd() Handles Me.ControlAdded
        pnlTitlebar.SendToBack()
    End Sub

#Region " Custom Properties"

#Region "Colors shift"
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute(GetType(System.Drawing.SystemColors), "ControlLight")>
    Public Property ColorTitleSelected() As System.Drawing.Color
        Get
            Return Me._ColorTitleSelected
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me._ColorTitleSelected = Value
            ' Only the stored colour and a repaint change here. The title bar's BackColor is
            ' assigned only in the constructor and the hover handlers, so it picks up the new
            ' colour on the next enter or leave.
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute(GetType(System.Drawing.SystemColors), "ControlLight")>
    Public Property ColorTitleUnSelected() As System.Drawing.Color
        Get
            Return Me._ColorTitleUnSelected
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me._ColorTitleUnSelected = Value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute(GetType(System.Drawing.SystemColors), "Control")>
    Public Property BorderColor() As System.Drawing.Color
        Get
            Return Me._BorderColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me._BorderColor = Value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "Panel help"

    <System.ComponentModel.Category("Custom")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute(True)>
    Public Property PanelShowHelp() As Boolean
        Get
            Return Me._PanelShowHelp
        End Get
        Set(ByVal Value As Boolean)
            Me._PanelShowHelp = Value
            ' Hides or shows the link at once. The value is also kept so the getter reports it.
            Me.llHelp.Visible = Value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Custom")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute(True)>
    Public Property PanelShowVideo() As Boolean
        Get
            Return Me._PanelShowVideo
        End Get
        Set(ByVal Value As Boolean)
            Me._PanelShowVideo = Value
            Me.llPlayVideo.Visible = Value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Custom")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute(True)>
    Public Property PanelShowTitle() As Boolean
        Get
            Return Me._PanelShowTitle
        End Get
        Set(ByVal Value As Boolean)
            Me._PanelShowTitle = Value
            Me.llblPanelTitle.Visible = Value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Custom")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute(False)>
    Public Property PanelHotTrack() As Boolean
        Get
            Return Me._PanelHotTrack
        End Get
        Set(ByVal Value As Boolean)
            Me._PanelHotTrack = Value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Custom")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute("Panel Title")>
    Public Property PanelTitle() As String
        Get
            Return Me._PanelTitle
        End Get
        Set(ByVal Value As String)
            Me._PanelTitle = Value
            Me.llblPanelTitle.Text = Value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Custom")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute("")>
    Public Property PanelTitleHover() As String
        Get
            Return Me._PanelTitleHover
        End Get
        Set(ByVal Value As String)
            ' No repaint is needed because this value is read only in pnlFill_MouseEnter.
            Me._PanelTitleHover = Value
        End Set
    End Property

    <System.ComponentModel.Category("Custom")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute("")>
    Public Property PanelTooltip() As String
        Get
            Return Me._PanelTooltip
        End Get
        Set(ByVal Value As String)
            ' No repaint is needed because this value is read only when a link tooltip is built.
            Me._PanelTooltip = Value
        End Set
    End Property

    <System.ComponentModel.Category("Custom")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute("https://www.support.example/Support/")>
    Public Property PanelHelpURL() As String
        Get
            Return Me._PanelHelpURL
        End Get
        Set(ByVal Value As String)
            ' VB string equality treats Nothing as equal to an empty string, so both Nothing and
            ' "" restore the default base address.
            If Value = String.Empty Then
                Me._PanelHelpURL = "https://www.support.example/Support/"
            Else
                Me._PanelHelpURL = Value
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Custom")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.DefaultValueAttribute("?pageid=")>
    Public Property PanelHelpPageID() As String
        Get
            Return Me._PanelHelpPageID
        End Get
        Set(ByVal Value As String)
            ' Empty or Nothing is ignored rather than reset, so the previous page id remains. For
            ' example, "?pageid=42" replaces the default, and "" afterwards leaves "?pageid=42".
            If Value <> String.Empty Then Me._PanelHelpPageID = Value
        End Set
    End Property

#End Region

#End Region

    Private Sub Tooltip_MouseHover(sender As Object, e As EventArgs)
        ' Any exception while building or showing the tooltip is discarded, so a hover never
        ' raises out of this handler.
        Try
            Dim st As New Janus.Windows.Common.SuperTipSettings
            st.HeaderText = PanelTitle
            st.Text = PanelTooltip
            ' This is a late-bound Name lookup. A sender with any other name gets the header and
            ' PanelTooltip only, with no footer.
            Select Case sender.name
                Case "llPlayVideo"
                    ' The fallback text applies while PanelTooltip is empty, its default.
                    If st.Text = String.Empty Then st.Text = "Use this button to open a short help video called a 'Snapinar.'"
                    st.FooterText = "Click the button to play"
                    st.FooterImage = ImageList1.Images("Video.jpg")
                Case "llHelp"
                    If st.Text = String.Empty Then st.Text = "Use this button to go to the on-line help. Requires internet connetction."
                    st.FooterText = "Click the button to open"
                    st.FooterImage = ImageList1.Images("help.bmp")
            End Select
            st.WordWrap = True
            ' The tooltip is offset 5 px right and 10 px down from the screen cursor position.
            Dim Cursor_Location As New Point(Cursor.Position)
            Cursor_Location.X += 5
            Cursor_Location.Y += 10

            JanusSuperTip1.Show(st, Cursor_Location, 2500)

        Catch ex As Exception

        End Try

    End Sub

    Protected Sub pnlFill_MouseEnter(sender As Object, e As EventArgs) _
        Handles Me.MouseEnter, pnlTitlebar.MouseEnter

        ' With hot tracking off, the title bar keeps whatever colour and text it already has.
        If Not PanelHotTrack Then Exit Sub
        If PanelTitleHover <> String.Empty Then Me.llblPanelTitle.Text = PanelTitleHover
        ' Comparing first avoids a reassignment and repaint on every repeated enter event.
        If Me.pnlTitlebar.BackColor <> ColorTitleSelected Then
            Me.pnlTitlebar.BackColor = Me.ColorTitleSelected
            Me.Invalidate()
        End If
    End Sub 'pnlFill_MouseEnter


    Protected Sub pnlTitlebar_MouseLeave(sender As Object, e As EventArgs) _
        Handles Me.MouseLeave, pnlTitlebar.MouseLeave

        If Not PanelHotTrack Then Exit Sub

        Dim foundControl As Control
        ' GetChildAtPoint returns the direct child under the cursor in client coordinates. It
        ' returns Nothing when the cursor is outside the panel or over bare panel surface.
        foundControl = Me.GetChildAtPoint(Me.PointToClient(Cursor.Position))
        Dim doRewrite As Boolean = False
        ' For example, moving the cursor out past the border finds no child, so the highlight is
        ' reset.
        If foundControl Is Nothing Then
            doRewrite = True
        Else
            ' The panel itself raises MouseLeave when the cursor moves onto one of its children.
            ' The reset happens only if no control with the found control's name exists anywhere
            ' in the panel's tree.
            If TypeOf sender Is usrPanelUrlGallanex Then
                If CType(sender, usrPanelUrlGallanex).Controls.Find(foundControl.Name, True).Length = 0 Then
                    doRewrite = True
                End If
            Else
                ' When leaving the title bar onto any child of the panel, the highlight is kept. A
                ' sender with another name always resets it.
                If sender.name = "pnlTitlebar" Then
                    doRewrite = False
                Else
                    doRewrite = True
                End If
            End If
        End If
        If doRewrite Then
            Me.pnlTitlebar.BackColor = Me.ColorTitleUnSelected
            ' Restores PanelTitle, undoing any PanelTitleHover text set on enter.
            Me.llblPanelTitle.Text = Me.PanelTitle
            Me.Invalidate()
        End If
    End Sub 'pnlTitlebar_MouseLeave

    Private Sub llblPanelTitle_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llblPanelTitle.LinkClicked
        ' The title, help and video clicks all pass the same joined string, for example base
        ' address & "?pageid=42", to Process.Start.
        Process.Start(PanelHelpURL & PanelHelpPageID)
    End Sub

    Private Sub llPlayVideo_Click(sender As Object, e As EventArgs) Handles llPlayVideo.Click
        Process.Start(PanelHelpURL & PanelHelpPageID)
    End Sub

    Private Sub llHelp_Click(sender As Object, e As EventArgs) Handles llHelp.Click
        Process.Start(PanelHelpURL & PanelHelpPageID)
    End Sub

    Private Sub mybase_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        Using borderPen As New Pen(Me.BorderColor)
            ' Width-1 and Height-1 are used because DrawRectangle spans one pixel more than its
            ' size. A 100x50 panel gets a border on pixels 0 to 99 and 0 to 49, inside the client
            ' area.
            g.DrawRectangle(borderPen, New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
        End Using
    End Sub

End Class
