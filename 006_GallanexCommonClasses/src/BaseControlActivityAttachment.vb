' Shows an activity's or activity template's file attachment as a DevExpress hyperlink and lets
' the user open, replace or remove it. Assigning Activity or ActivityTemplate fills the link text
' from the attachment's display name. When Activity is set, it takes precedence over the template
' in both the open and attach handlers. Clicking the indicator panel runs a file dialog, builds an
' attachment through the host framework's supplemental file manager and swaps it in, moving the
' old one to AttachmentToRemove. All drawing happens in the control's Paint handler, which picks
' border and text colours from the focus and hover flags and the chosen ImpactBorderStyle; rounded
' borders use the path from GetPath.
Imports DevExpress.XtraEditors.Controls

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.SupplementalFiles

Imports Gallanex.Common.Utilities

Public Class BaseControlActivityAttachment

    '--------------------------------------------------------------------
#Region "Private Variables"

    ''' <summary>
    ''' Cached framework, filled by the HostFramework getter from the running Act application; it
    ''' stays Nothing until an application instance exists.
    ''' </summary>
    Private _HostFramework As ActFramework
    Private _HostApplication As Act.UI.ActApplication
    Private _activity As Activity
    Private _activityTemplate As ActivityTemplate
    ''' <summary>
    ''' File icon that PanelIndicator_Paint draws at (2,2); each control instance loads it once from
    ''' an embedded image.
    ''' </summary>
    Private bmpFile As Bitmap = Images.GetEmbeddedBitmapTransparent("tb12_File_16x16.png")

    Private _fontFocusColor As Color = Drawing.Color.Black
    Private _backGroundColor As Color = Drawing.Color.White
    ''' <summary>
    ''' Default border colour is a light blue; the BorderColor getter returns light gray instead
    ''' while the control is disabled.
    ''' </summary>
    Private _borderColor As Color = Drawing.Color.FromArgb(141, 179, 226)
    Private _borderSize As Integer = 1
    Private _cornerDiameter As Integer = 4
    Private _fontUnFocus As Color = Drawing.Color.Black
    Private _softenUnFocus As Boolean = True
    ''' <summary>
    ''' Focus and hover flags read by BaseControl_Paint to choose border and text colours.
    ''' </summary>
    Private isFocused As Boolean = False
    Private isHover As Boolean = False
    Private _impactBorderStyle As BorderStyle = BorderStyle.Fixed3D
    Private _fonts As New Font("Microsoft Sans Serif", 9.5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    Private _multiLine As Boolean = False

#End Region 'Private Variables

    '---------------------------------------------------------------------------------------------------
#Region "New and Control Load"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region 'New and Control Load

    '--------------------------------------------------------------------
#Region "Shared Properties"

    ''' <summary>
    ''' The first read after the Act application exists caches its framework. While no instance
    ''' exists, the getter returns Nothing and tries again on the next read. PanelIndicator_Click
    ''' goes through this property to reach SupplementalFileManager.
    ''' </summary>
    Private Property HostFramework() As ActFramework
        Get
            If _HostFramework Is Nothing Then
                If Act.UI.ActApplication.Instance IsNot Nothing Then
                    Me.HostFramework = Act.UI.ActApplication.Instance.ActFramework
                End If
            End If
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
        End Set
    End Property

    ''' <summary>
    ''' Same lazy fill as HostFramework, caching the application instance itself.
    ''' </summary>
    Private Property HostApplication() As Act.UI.ActApplication
        Get
            If _HostApplication Is Nothing Then
                If Act.UI.ActApplication.Instance IsNot Nothing Then
                    Me.HostApplication = Act.UI.ActApplication.Instance
                End If
            End If
            Return _HostApplication
        End Get
        Set(ByVal value As Act.UI.ActApplication)
            _HostApplication = value
        End Set
    End Property

    '---------------------------------------------------------------------------------------------------
    Public Property Activity() As Activity
        Get
            Return _activity
        End Get
        Set(ByVal value As Activity)
            _activity = value
            ' With no attachment the link is cleared.
            If _activity IsNot Nothing Then
                If _activity.Attachment IsNot Nothing Then
                    Me.HyperLinkEdit1.Text = _activity.Attachment.DisplayName
                Else
                    Me.HyperLinkEdit1.Text = ""
                End If
            End If
            ' In the designer a fixed placeholder replaces whatever text was set above, so the
            ' form shows something without a live activity.
            If Me.DesignMode Then
                Me.HyperLinkEdit1.Text = "activity Attachment"
            End If
        End Set
    End Property

    Public Property ActivityTemplate() As ActivityTemplate
        Get
            Return _activityTemplate
        End Get
        Set(ByVal value As ActivityTemplate)
            _activityTemplate = value
            ' Unlike the Activity setter, a template without an attachment leaves the current link
            ' text untouched.
            If _activityTemplate IsNot Nothing Then
                If _activityTemplate.Attachment IsNot Nothing Then
                    Me.HyperLinkEdit1.Text = _activityTemplate.Attachment.DisplayName
                End If
            End If
            If Me.DesignMode Then
                Me.HyperLinkEdit1.Text = "activity Attachment"
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")>
    Public Property MultiLine() As Boolean
        Get
            Return _multiLine
        End Get
        Set(ByVal value As Boolean)
            _multiLine = value
        End Set
    End Property

    '---------------------------------------------------------------------------------------------------
    <System.ComponentModel.Category("Color")>
    Public Property BackGroundColor() As Color
        Get
            Return _backGroundColor
        End Get
        Set(ByVal value As Color)
            _backGroundColor = value
            ' Applies the colour to the control and its child controls so they blend with the
            ' background that BaseControl_Paint fills.
            Me.BackColor = value
            Me.HyperLinkEdit1.BackColor = value
            Me.PanelIndicator.BackColor = value
            Me.PanelRightControls.BackColor = value
            Invalidate()
        End Set
    End Property

    '---------------------------------------------------------------------------------------------------
    <System.ComponentModel.Category("Color")>
    Public Property FontColor() As Color
        Get
            Return _fontFocusColor
        End Get
        Set(ByVal value As Color)
            _fontFocusColor = value
            ' The stored value may be Transparent, but the editor then gets black;
            ' BaseControl_Paint applies the same substitution whenever it recolours the text.
            If value = Color.Transparent Then
                value = Color.Black
            End If
            Me.HyperLinkEdit1.ForeColor = value
            Invalidate()
        End Set
    End Property

    '---------------------------------------------------------------------------------------------------
    <System.ComponentModel.Category("Color")>
    Public Property SoftenUnFocus() As Boolean
        Get
            Return _softenUnFocus
        End Get
        Set(ByVal value As Boolean)
            _softenUnFocus = value
        End Set
    End Property

    '---------------------------------------------------------------------------------------------------
    <System.ComponentModel.Category("Appearance")>
    Public Property Fonts() As Font
        Get
            Return _fonts
        End Get
        Set(ByVal value As Font)
            _fonts = value
            Me.HyperLinkEdit1.Font = _fonts
            Me.Font = _fonts
            Invalidate()
        End Set
    End Property

    '---------------------------------------------------------------------------------------------------
    <System.ComponentModel.Category("Color")>
    Public Property BorderColor() As Color
        Get
            ' A disabled control always draws with light gray, whatever colour was assigned; the
            ' stored colour returns once Enabled is true.
            If Me.Enabled <> True Then
                Return Color.LightGray
            Else
                Return _borderColor
            End If
        End Get
        Set(ByVal value As Color)
            _borderColor = value
            Invalidate()
        End Set
    End Property

    '---------------------------------------------------------------------------------------------------
    <System.ComponentModel.Category("Appearance")>
    Public Property BorderSize() As Integer
        Get
            Return _borderSize
        End Get
        Set(ByVal value As Integer)
            _borderSize = value
            Invalidate()
        End Set
    End Property

    '---------------------------------------------------------------------------------------------------
    <System.ComponentModel.Category("Appearance")>
    Public Property CornerDiameter() As Integer
        Get
            Return _cornerDiameter
        End Get
        Set(ByVal value As Integer)
            ' GetPath doubles this value before use, so the default of 4 gives 8-pixel corner
            ' arcs.
            _cornerDiameter = value
            Invalidate()
        End Set
    End Property

    '---------------------------------------------------------------------------------------------------
    <System.ComponentModel.Category("Appearance")>
    Public ReadOnly Property FocusColorVar() As Double
        Get
            ' Fixed amount passed to Lighten; because it is negative, it subtracts 25.5 from each
            ' channel, so focused or hovered borders and softened text come out darker.
            Return -0.1
        End Get
    End Property

    '---------------------------------------------------------------------------------------------------
    <System.ComponentModel.Category("Appearance")>
    Public Property ImpactBorderStyle() As CustomControls.ImpactBorderStyle
        Get
            Return _impactBorderStyle
        End Get
        Set(ByVal value As CustomControls.ImpactBorderStyle)
            _impactBorderStyle = value
            ' The setter shows the panel only for the Indicator style, but each repaint in
            ' BaseControl_Paint makes it visible again.
            Me.PanelIndicator.Visible = (value = CustomControls.ImpactBorderStyle.Indicator)
            Invalidate()
        End Set
    End Property

    '--------------------------------------------------------------------
    '    Event Handles
    '
    '--------------------------------------------------------------------
#End Region 'Shared Properties

#Region "Shared Functions"

#End Region 'Shared Functions

    '------------------------------------------------------------
#Region "Shared Private Functions"

    Private Sub PanelIndicator_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
                                                                                        Handles PanelIndicator.Paint
        ' Any exception while setting the cursor or drawing the icon is caught and ignored.
        Try
            PanelIndicator.Cursor = Cursors.Hand
            PanelIndicator.Visible = True
            PanelIndicator.Cursor = Cursors.Hand
            e.Graphics.DrawImage(bmpFile, New Point(2, 2))
        Catch ex As Exception
        End Try
    End Sub

    '--------------------------------------------------------------------
    Private Sub me_Enter(sender As Object, e As EventArgs)
        ' Repaints only when the flag actually changes, so repeated enter events cause no extra
        ' redraws; the other three handlers below follow the same pattern.
        If Not isFocused Then
            isFocused = True
            Invalidate()
        End If
    End Sub

    '--------------------------------------------------------------------
    Private Sub me_Leave(sender As Object, e As EventArgs)
        If isFocused Then
            isFocused = False
            Invalidate()
        End If
    End Sub

    '--------------------------------------------------------------------
    Private Sub me_MouseHover(sender As Object, e As EventArgs)
        If Not isHover Then
            isHover = True
            Invalidate()
        End If
    End Sub

    '--------------------------------------------------------------------
    Private Sub me_MouseLeave(sender As Object, e As EventArgs)
        If isHover Then
            isHover = False
            Invalidate()
        End If
    End Sub

    '--------------------------------------------------------------------
    Private Function Lighten(inColor As Color, inAmount As Double) As System.Drawing.Color
        Try

            ' Adds inAmount times 255 to each channel, capped at 255 here and floored at 0 below.
            ' With -0.1, the default border (141,179,226) becomes (116,154,200), because
            ' converting 115.5, 153.5 and 200.5 to Integer rounds half to even. Alpha is kept.
            Dim red As Integer = CType(System.Math.Min(255, inColor.R + 255 * inAmount), Integer)
            Dim green As Integer = CType(System.Math.Min(255, inColor.G + 255 * inAmount), Integer)
            Dim blue As Integer = CType(System.Math.Min(255, inColor.B + 255 * inAmount), Integer)
            Return Color.FromArgb(inColor.A, CType(IIf(red > 0, red, 0), Integer), CType(IIf(green > 0, green, 0), Integer), CType(IIf(blue > 0, blue, 0), Integer))

        Catch ex As Exception
            ' On any error the input colour is returned unchanged.
            Return inColor
        End Try
    End Function

    '--------------------------------------------------------------------
    Private Sub BaseControl_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' In the designer every paint forces this placeholder, overriding the one set by the
        ' Activity and ActivityTemplate setters.
        If Me.DesignMode Then
            Me.HyperLinkEdit1.Text = "Attachment"
        End If

        Dim rec As Rectangle
        Dim bs As SolidBrush

        ' Fills the whole client area first so each border style draws on a fresh background.
        bs = New SolidBrush(Me.BackGroundColor)
        rec = New Rectangle(0, 0, Me.Width, Me.Height)
        e.Graphics.FillRectangle(bs, rec)
        bs.Dispose()

        ' Inset alignment keeps the pen inside the rectangle bounds, so a border wider than one
        ' pixel is not clipped at the control's edge.
        Dim cp As New Pen(Me.BorderColor, Me.BorderSize)
        cp.Alignment = Drawing2D.PenAlignment.Inset

        ' When focused or hovered, the border is darkened by FocusColorVar if SoftenUnFocus is
        ' set, and the text is forced black. Otherwise the plain border colour is used, and the
        ' text takes FontColor (Transparent read as black), darkened when SoftenUnFocus is set.
        ' Black stays black because Lighten floors each channel at 0.
        If isFocused Or isHover Then
            If Me.SoftenUnFocus Then
                cp.Color = Lighten(Me.BorderColor, Me.FocusColorVar)
            End If
            Me.HyperLinkEdit1.ForeColor = Color.Black
        Else  'Not has Focus
            cp.Color = Me.BorderColor
            If Me.SoftenUnFocus Then
                Me.HyperLinkEdit1.ForeColor = Lighten(If(Me.FontColor = Color.Transparent, Color.Black, Me.FontColor), Me.FocusColorVar)
            Else
                Me.HyperLinkEdit1.ForeColor = If(Me.FontColor = Color.Transparent, Color.Black, Me.FontColor)
            End If
        End If

        ' Each repaint shows the indicator panel and makes its background transparent, whatever
        ' style is selected.
        Me.PanelIndicator.Visible = True
        Me.PanelIndicator.BackColor = Color.Transparent

        ' Draws only a bottom line. Focus adds a pressed-border line at Height-2 above the one at
        ' Height-1, giving a two-pixel underline. Hover turns the bottom line orange; otherwise it
        ' keeps the colour picked above.
        If Me.ImpactBorderStyle = CustomControls.ImpactBorderStyle.Underline Then
            If isFocused Then
                cp.Color = ProfessionalColors.ButtonPressedBorder
                e.Graphics.DrawLine(cp, 0, Me.Height - 2, Me.Width, Me.Height - 2)
            ElseIf isHover Then 'or Remove the cursor from over this control
                cp.Color = Color.DarkOrange
            Else
            End If
            e.Graphics.DrawLine(cp, 0, Me.Height - 1, Me.Width, Me.Height - 1)

        ElseIf Me.ImpactBorderStyle = CustomControls.ImpactBorderStyle.Classic Then
            ' Classic ignores focus, hover and BorderColor and always draws a black frame.
            cp.Color = Color.Black
            e.Graphics.DrawRectangle(cp, 0.0F, 0.0F, Me.Width - 0.5F, Me.Height - 0.5F)

        ElseIf Me.ImpactBorderStyle = CustomControls.ImpactBorderStyle.Indicator Then
            ' The Indicator style draws no border; it only makes sure the panel with the file icon
            ' is showing.
            If Not (Me.PanelIndicator.Visible) Then
                Me.PanelIndicator.Visible = True
            End If

        ElseIf Me.ImpactBorderStyle = CustomControls.ImpactBorderStyle.Rounded Then

            ' Paints over the outer edge in the parent's background colour so the square corners
            ' outside the rounded path do not show this control's fill.
            Dim parBackColor As Pen = New Pen(Me.Parent.BackColor, 2)
            e.Graphics.DrawRectangle(parBackColor, 0.0F, 0.0F, Me.Width - 0.5F, Me.Height - 0.5F)
            parBackColor.Dispose()

            ' One pixel comes off the width and height so the right and bottom arcs fall inside
            ' the client area.
            Dim rectF1 As Rectangle = Me.ClientRectangle
            rectF1.X = rectF1.X
            rectF1.Y = rectF1.Y
            rectF1.Width = rectF1.Width - 1
            rectF1.Height = rectF1.Height - 1

            Using pth As Drawing2D.GraphicsPath = GetPath(rectF1, Me.CornerDiameter)
                Dim drawWidth As Integer = Me.BorderSize
                ' Focus uses the pressed-border colour at a fixed width of 2; hover only switches
                ' the colour to orange and keeps BorderSize.
                If isFocused Then
                    cp.Color = ProfessionalColors.ButtonPressedBorder
                    drawWidth = 2
                ElseIf isHover Then 'or Remove the cursor from over this control
                    cp.Color = Color.DarkOrange
                Else
                End If

                Using br As Brush = New SolidBrush(cp.Color)
                    rectF1.Inflate(-1, -1)
                    ' High-quality smoothing antialiases the curved corners of the path.
                    e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    Using pathPen As New Pen(br, drawWidth)
                        e.Graphics.DrawPath(pathPen, pth)
                    End Using
                End Using
            End Using

        ElseIf Me.ImpactBorderStyle = CustomControls.ImpactBorderStyle.Colorfull Then
            ' Colorfull always draws a full frame: pressed-border colour when focused, orange when
            ' hovered, otherwise the colour chosen above.
            If isFocused Then
                cp.Color = ProfessionalColors.ButtonPressedBorder
            ElseIf isHover Then 'or Remove the cursor from over this control
                cp.Color = Color.DarkOrange
            End If
            e.Graphics.DrawRectangle(cp, 0.0F, 0.0F, Me.Width - 0.5F, Me.Height - 0.5F)


        ElseIf Me.ImpactBorderStyle = CustomControls.ImpactBorderStyle.NoBorder Then

            ' NoBorder draws a frame only while the control has focus; hovered and idle states
            ' paint no border.
            If isFocused Then
                cp.Color = ProfessionalColors.ButtonPressedBorder
                e.Graphics.DrawRectangle(cp, 0.0F, 0.0F, Me.Width - 0.5F, Me.Height - 0.5F)
            ElseIf isHover Then 'or Remove the cursor from over this control
                cp.Color = Color.DarkOrange
            Else
            End If
        Else
            ' Any other style draws a plain frame in the colour set by the focus and hover block
            ' above.
            e.Graphics.DrawRectangle(cp, 0.0F, 0.0F, Me.Width - 0.5F, Me.Height - 0.5F)
        End If
        cp.Dispose()
    End Sub

    '--------------------------------------------------------------------
    Protected Function GetPath(rc As Rectangle, r As Integer) As Drawing2D.GraphicsPath
        ' Builds a closed rounded rectangle from four quarter arcs, or a plain rectangle when the
        ' radius is zero or negative.
        Dim x As Integer = rc.X
        Dim y As Integer = rc.Y
        Dim w As Integer = rc.Width
        Dim h As Integer = rc.Height
        ' r is doubled to serve as the arc box size, then capped at the height and width. For
        ' example, a 200x20 area with r = 4 gets 8x8 arcs, while r = 20 becomes 40, is capped to
        ' 20, and gives semicircular ends.
        r <<= 1
        Dim p As New Drawing2D.GraphicsPath()
        If r > 0 Then
            If r > h Then
                r = h
            End If
            If r > w Then
                r = w
            End If
            ' The arcs run clockwise from the top-left corner, starting at 180 degrees and
            ' sweeping 90 each; CloseFigure joins the last arc back to the first.
            p.AddArc(x, y, r, r, 180, 90)
            p.AddArc(x + w - r, y, r, r, 270, 90)
            p.AddArc(x + w - r, y + h - r, r, r, 0, 90)
            p.AddArc(x, y + h - r, r, r, 90, 90)
            p.CloseFigure()
        Else
            p.AddRectangle(rc)
        End If
        Return p
    End Function

#End Region 'Shared Private Functions

#Region "Handles"

    ''' <summary>
    ''' Opens the attached file with the program the shell associates with it. The live activity's
    ''' attachment is used when Activity is set, otherwise the template's. Any exception from the
    ''' lookup or from starting the file is caught and ignored, so a failed open does nothing
    ''' visible.
    ''' </summary>
    Private Sub HyperLinkEdit1_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles HyperLinkEdit1.OpenLink

        Try

            If Me.Activity Is Nothing Then
                If ActivityTemplate.Attachment IsNot Nothing Then
                    Dim filename As String = ActivityTemplate.Attachment.FileName

                    System.Diagnostics.Process.Start(filename)

                End If
            Else
                If Activity.Attachment IsNot Nothing Then
                    Dim filename As String = Activity.Attachment.FileName

                    System.Diagnostics.Process.Start(filename)

                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Picking a file attaches it; cancelling the dialog instead offers to remove the current
    ''' attachment.
    ''' </summary>
    Private Sub PanelIndicator_Click(sender As Object, e As EventArgs) Handles PanelIndicator.Click
        ' Errors from the dialog or the framework are reported, and the link text is put back as it
        ' stood before the click.
        Dim previousText As String = HyperLinkEdit1.Text
        Try

            Dim ofDialog As New OpenFileDialog
            ofDialog.Title = "Locate file to attach"
            If ofDialog.ShowDialog = DialogResult.OK Then
                ' The full path goes into the link text, and that text serves as the attachment
                ' source and, through Computer.JustFileName, as its display name.
                HyperLinkEdit1.Text = ofDialog.FileName

                ' The attachment is created before the comparison below, so it exists even when
                ' the same file is picked again.
                Dim newAttachedfile As Attachment = Me.HostFramework.SupplementalFileManager.CreateAttachment _
                                            (AttachmentMate.Activity, HyperLinkEdit1.Text,
                                            Computer.JustFileName(HyperLinkEdit1.Text), False)
                ' With no live activity, the template receives the attachment; this branch reads
                ' ActivityTemplate, so the template must be set.
                If Me.Activity Is Nothing Then

                    Dim mustSetAttachment As Boolean = False
                    If ActivityTemplate.Attachment Is Nothing Then
                        mustSetAttachment = True
                    Else
                        'test if new version of the file..
                        If ActivityTemplate.Attachment.FileName <> HyperLinkEdit1.Text Then
                            mustSetAttachment = True
                        End If
                    End If
                    ' The old attachment, or Nothing if there was none, moves to
                    ' AttachmentToRemove before the new one is assigned. Picking the same path as
                    ' the current attachment leaves both untouched.
                    If mustSetAttachment Then
                        ActivityTemplate.AttachmentToRemove = ActivityTemplate.Attachment
                        ActivityTemplate.Attachment = newAttachedfile
                    End If
                Else

                    Dim mustSetAttachment As Boolean = False
                    If Me.Activity.Attachment Is Nothing Then
                        mustSetAttachment = True
                    Else
                        'test if new version of the file..
                        If Me.Activity.Attachment.FileName <> HyperLinkEdit1.Text Then
                            mustSetAttachment = True
                        End If
                    End If


                    If mustSetAttachment Then
                        Me.Activity.AttachmentToRemove = Me.Activity.Attachment
                        Me.Activity.Attachment = newAttachedfile
                    End If
                End If

                ' The link then shows the display name rather than the full path, whether or not
                ' the attachment was swapped in.
                HyperLinkEdit1.Text = newAttachedfile.DisplayName

            Else
                ' After a cancelled dialog, a non-empty link is taken as a sign that something is
                ' attached; removal is offered with No as the default button.
                If HyperLinkEdit1.Text <> "" Then
                    'remove the attachemnt
                    If MessageBox.Show("Remove the currently attached file?",
                                                   "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = _
                                      Windows.Forms.DialogResult.Yes Then

                        ' Removal only records the attachment in AttachmentToRemove; the
                        ' Attachment property itself is not cleared here.
                        If Me.Activity Is Nothing Then
                            Me.ActivityTemplate.AttachmentToRemove = ActivityTemplate.Attachment
                        Else
                            Me.Activity.AttachmentToRemove = Me.Activity.Attachment
                        End If
                        HyperLinkEdit1.Text = ""

                    End If
                End If

            End If
        Catch ex As Exception
            HyperLinkEdit1.Text = previousText
            MessageBox.Show(ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
