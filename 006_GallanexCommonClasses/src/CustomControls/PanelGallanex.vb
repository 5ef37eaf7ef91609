' Custom WinForms panel that paints its own background and border in the style chosen by
' ImpactBorderStyle, with a header label at the top and a footer label at the bottom. Property
' setters store a backing field and mostly call Invalidate, so all visual work happens in OnPaint,
' which hands off to ExtendedPaint. ExtendedPaint lays out both labels again on every paint and
' then draws the chosen style. The Rounded style combines clip exclusions, the FillRectangle
' helper, corner ellipses in the header and footer colors, and a GetPath outline. LoadPreferences
' opens a design-time wizard and copies the edited values back; RunWizard calls it only in design
' mode.
#Region "Framework Namespaces"

Imports System
Imports System.ComponentModel

#End Region

#Region "Custom Namespaces"

Imports Gallanex.Common.Components
Imports Gallanex.Common.Utilities
Imports System.Drawing.Drawing2D

#End Region

Namespace CustomControls


''' <summary>
''' Represents a generic panel that can customize its appearence and color for border.
''' </summary>
Public Class PanelGallanex
    Inherits System.Windows.Forms.Panel
#Region "Private Members"
    Dim _ShowClearButton As Boolean = False
    Dim _ShowMiniClearButton As Boolean = False
    Friend WithEvents btnClear As System.Windows.Forms.Button
    ''' <summary>
    ''' The header label is created here, then replaced by a fresh Label in the constructor. The
    ''' Text property reads and writes this label directly.
    ''' </summary>
    Friend WithEvents lblHeaderText As New System.Windows.Forms.Label
    Friend WithEvents lblFooterTotal As New System.Windows.Forms.Label
    ''' <summary>
    ''' Stays Nothing until the constructor assigns it, which is why the footer setters test it for
    ''' Nothing before use.
    ''' </summary>
    Friend WithEvents lblFooterText As Label
    ' The total strip the derived total and cascade panels build (as 008's copy of this class declares them).
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents pnlTotal As System.Windows.Forms.Panel

    ''' <summary>
    ''' Written by RunWizard and LoadPreferences; in the shown code nothing but its own getter reads
    ''' it.
    ''' </summary>
    Private _RunDesignerWizard As Boolean = True

    ''' <summary>
    ''' Classic is the default, and ExtendedPaint hides both labels in that style, so a new panel
    ''' shows no header or footer until the style changes.
    ''' </summary>
    Private _impactBorderStyle As ImpactBorderStyle = ImpactBorderStyle.Classic
    Private _backGroundColor As System.Drawing.Color = System.Drawing.SystemColors.ControlLight
    Private _borderColor As System.Drawing.Color = System.Drawing.Color.Orange
    Private _HeaderVisible As Boolean = True
    Private _FooterVisible As Boolean = True
    Private _borderSize As Integer = 1
    ''' <summary>
    ''' Stored for every style, but the CornerDiameter getter exposes it only when the style is
    ''' Rounded; every other style reads it as 0.
    ''' </summary>
    Private _CornerDiameter As Integer = 8

    Private _HeaderText As String = "Header Text"
    Private _HeaderFont As New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    ''' <summary>
    ''' Declared without an As clause, so the field is typed Object and holds a boxed
    ''' ContentAlignment; the getter converts it back on return.
    ''' </summary>
    Private _HeaderTextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Private _HeaderBackColor As Color = Color.FromArgb(255, 224, 192)

    Private _FooterText As String = "Footer Text"
    Private _FooterFont As New Font("Arial", 9.5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    Private _FooterTextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Private _FooterBackColor As System.Drawing.Color = System.Drawing.Color.White

    Public ShowClearButton As Boolean = True
    Public ShowMiniClearButton As Boolean = True

#End Region

#Region "Application Host Variables"

    ''' <summary>
    ''' Filled in the constructor from the host application's singleton. Both stay Nothing if that
    ''' lookup throws. HostFramework is passed to the cascade wizard.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework

#End Region

#Region "Propeties"

    <CategoryAttribute("Color")> _
    Overrides Property Text() As String
        Get
            ' Goes straight to the header label and bypasses _HeaderText, so HeaderText keeps
            ' returning its own stored value after Text is set.
            Return lblHeaderText.Text
        End Get
        Set(ByVal Value As String)
            lblHeaderText.Text = Value
            Invalidate()
        End Set
    End Property

    <CategoryAttribute("Color")> _
    Property BackGroundColor() As System.Drawing.Color
        Get
            Return _backGroundColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _backGroundColor = Value
            Invalidate()
        End Set
    End Property

    <CategoryAttribute("Color")> _
    Property BorderColor() As System.Drawing.Color
        Get
            Return _borderColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _borderColor = Value
            Invalidate()
        End Set
    End Property

    <CategoryAttribute("Appearance")> _
    Property BorderSize() As Integer
        Get
            Return _borderSize
        End Get
        Set(ByVal Value As Integer)
            _borderSize = Value
            Invalidate()
        End Set
    End Property

    <CategoryAttribute("Appearance")> _
    Property CornerDiameter() As Integer
        Get
            ' Because of this gate, the label layout in ExtendedPaint depends on the style. With
            ' Width 250 and Rounded at 8, the labels sit at Left 9 and are 250 - 16 - 2 = 232
            ' wide; with any other style they sit at Left 1 and are 248 wide.
            If ImpactBorderStyle = ImpactBorderStyle.Rounded Then
                Return _CornerDiameter
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            _CornerDiameter = Value
            Invalidate()
        End Set
    End Property

    Public Property HeaderVisible() As Boolean
        Get
            Return _HeaderVisible
        End Get
        Set(ByVal value As Boolean)
            _HeaderVisible = value
            Invalidate()
        End Set
    End Property

    Public Property HeaderText() As String
        Get
            Return _HeaderText
        End Get
        Set(ByVal Value As String)
            ' Unlike FooterText, this setter does not call Invalidate; it only pushes the value
            ' into the label.
            _HeaderText = Value
            If Not lblHeaderText Is Nothing Then
                lblHeaderText.Text = Value
            End If
        End Set
    End Property


    Public Property HeaderFont() As Font
        Get
            Return _HeaderFont
        End Get
        Set(ByVal Value As Font)
            _HeaderFont = Value
            If Not lblHeaderText Is Nothing Then
                lblHeaderText.Font = Value
            End If
            Invalidate()
        End Set
    End Property

    Public Property HeaderTextAlign() As System.Drawing.ContentAlignment
        Get
            Return _HeaderTextAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            _HeaderTextAlign = Value
            If Not lblHeaderText Is Nothing Then
                lblHeaderText.TextAlign = Value
            End If
            Invalidate()
        End Set
    End Property

    Public Property HeaderBackColor() As System.Drawing.Color
        Get
            Return _HeaderBackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _HeaderBackColor = Value
            Invalidate()
        End Set
    End Property

    Public Property FooterVisible() As Boolean
        Get
            Return _FooterVisible
        End Get
        Set(ByVal value As Boolean)
            _FooterVisible = value
            Invalidate()
        End Set
    End Property

    Public Property FooterText() As String
        Get
            Return _FooterText
        End Get
        Set(ByVal Value As String)
            _FooterText = Value
            If Not lblFooterText Is Nothing Then
                lblFooterText.Text = Value
            End If
            Invalidate()
        End Set
    End Property

    Public Property FooterFont() As Font
        Get
            Return _FooterFont
        End Get
        Set(ByVal Value As Font)
            _FooterFont = Value
            If Not lblFooterText Is Nothing Then
                lblFooterText.Font = Value
            End If
            Invalidate()
        End Set
    End Property

    Public Property FooterTextAlign() As System.Drawing.ContentAlignment
        Get
            Return _FooterTextAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            _FooterTextAlign = Value
            If Not lblFooterText Is Nothing Then
                lblFooterText.TextAlign() = Value
            End If
            Invalidate()
        End Set
    End Property

    Public Property FooterBackColor() As System.Drawing.Color
        Get
            Return _FooterBackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _FooterBackColor = Value
            Invalidate()
        End Set
    End Property

    Public Property RunDesignerWizard() As Boolean
        Get
            Return _RunDesignerWizard
        End Get
        Set(ByVal Value As Boolean)
            _RunDesignerWizard = Value
        End Set
    End Property

    ''' <summary>
    ''' Only does something in design mode. It forces the flag to True around LoadPreferences and
    ''' then sets it to False, so the flag ends False even when LoadPreferences set it True on
    ''' success. Exceptions are swallowed.
    ''' </summary>
    Public Sub RunWizard()
        'if it's in designmode then go and run it.
        Try
            If DesignMode Then
                RunDesignerWizard = True
                LoadPreferences()
                RunDesignerWizard = False
            End If
        Catch ex As Exception
            'Just go on. We only reach here in design time.
        End Try
    End Sub

    'Type of border
    <CategoryAttribute("Appearance")> _
    Property ImpactBorderStyle() As ImpactBorderStyle
        Get
            Return _impactBorderStyle
        End Get
        Set(ByVal Value As ImpactBorderStyle)
            _impactBorderStyle = Value
            Invalidate()
        End Set
    End Property

#End Region

#Region "Ctor and Initialization"

    Public Sub New()
        MyBase.New()
        ' The host lookup has its own Try, so if it fails the label setup below still runs.
        Try
            HostApplication = Act.UI.ActApplication.Instance
            HostFramework = Act.UI.ActApplication.Instance.ActFramework
        Catch Excp As Exception
        End Try

        Try
            ' The size is set before the footer is placed, so the footer's first Y is 200 - 20 =
            ' 180. ExtendedPaint later moves it to match the font.
            Me.Size = New Size(250, 200)


            'head label
            lblHeaderText = New Label()
            lblFooterText = New Label

            'Hookup to panel

            lblHeaderText.Anchor = (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Right
            ' Header values come from the property getters, so the label starts with the field
            ' defaults: the peach header color, Arial 12 and MiddleCenter.
            lblHeaderText.BackColor = Me.HeaderBackColor
            lblHeaderText.Location = New System.Drawing.Point(50, 1)
            lblHeaderText.Font = Me.HeaderFont
            lblHeaderText.Name = "lblHeaderText"
            lblHeaderText.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
            lblHeaderText.Size = New System.Drawing.Size(100, 20)
            lblHeaderText.TabIndex = 0
            lblHeaderText.Text = Me.HeaderText
            lblHeaderText.TextAlign = Me.HeaderTextAlign


            lblFooterText.Anchor = (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right


            ' The footer gets literal values here instead of the property getters; they equal the
            ' current field defaults, so changing those defaults does not change this label.
            lblFooterText.BackColor = System.Drawing.Color.White
            lblFooterText.Location = New System.Drawing.Point(50, Me.Height - 20)
            lblFooterText.Font = Me.FooterFont
            lblFooterText.Name = "lblFooter"
            lblFooterText.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
            lblFooterText.Size = New System.Drawing.Size(100, 20)
            lblFooterText.TabIndex = 1
            lblFooterText.Text = "Footer Text"
            lblFooterText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter

            Controls.Add(lblHeaderText)
            Controls.Add(lblFooterText)

            ' Bringing the footer forward first and the header second leaves the header at the top
            ' of the z-order.
            lblFooterText.BringToFront()
            lblHeaderText.BringToFront()

        Catch ex As Exception
        End Try


    End Sub

#End Region

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Try

            ' A control whose runtime type name matches this string is clamped to 2 pixels high on
            ' every paint, whatever height it was given.
            If Me.GetType.ToString.Contains("Common.Classes.CustomControls.LineGallanex") Then
                If Me.Height > 2 Then
                    Me.Height = 2
                End If
            End If

            ' All custom drawing is in ExtendedPaint. An exception there is swallowed, so a failed
            ' paint simply leaves whatever was drawn before the failure.
            ExtendedPaint(e)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ExtendedPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try

            ' In the designer a negative X or Y is clamped to 0, which keeps the panel from being
            ' dragged past its container's top-left edge.
            If Me.DesignMode Then
                If Me.Location.X < 0 Then
                    Me.Location = New Point(0, Me.Location.Y)
                End If
                If Me.Location.Y < 0 Then
                    Me.Location = New Point(Me.Location.X, 0)
                End If
            End If

            ' Forced on every paint so the base Panel never draws its own border next to the
            ' custom one.
            If Me.BorderStyle <> Windows.Forms.BorderStyle.None Then
                Me.BorderStyle = Windows.Forms.BorderStyle.None
            End If

            ' The labels are re-laid out on each paint. Their horizontal inset follows
            ' CornerDiameter, and their height is the font's line height plus 3, converted from
            ' Single to Integer.
            lblHeaderText.Left = Me.CornerDiameter + 1
            lblHeaderText.Width = Me.Width - Me.CornerDiameter * 2 - 2
            lblHeaderText.Height = lblHeaderText.Font.GetHeight(e.Graphics) + 3

            Dim doh As Integer = lblHeaderText.Font.GetHeight(e.Graphics) + 3
            If doh > CornerDiameter Then doh = CornerDiameter
            If doh < CornerDiameter Then doh = lblHeaderText.Font.GetHeight(e.Graphics) + 3

            lblFooterText.Left = Me.CornerDiameter + 1
            lblFooterText.Width = Me.Width - Me.CornerDiameter * 2 - 2
            lblFooterText.Height = lblFooterText.Font.GetHeight(e.Graphics) + 3
            ' The footer is placed 4 pixels above the bottom edge. For Height 200 and a footer
            ' line height of 15, its top is 181. The position is assigned only when it differs,
            ' which avoids resetting Location on every paint.
            Dim dohlbl As Integer = Me.Height - lblFooterText.Font.GetHeight(e.Graphics) - 4
            If lblFooterText.Top <> dohlbl Then
                lblFooterText.Location = New Point(Me.CornerDiameter + 1, dohlbl)
            End If

            ' Inset alignment keeps the border stroke inside the control's bounds. The pen and
            ' brush are disposed at the end of this method.
            Dim pen As New System.Drawing.Pen(Me.BorderColor, Me.BorderSize)
            pen.Alignment = Drawing.Drawing2D.PenAlignment.Inset
            Dim brush As New SolidBrush(Me.BackGroundColor)
            Dim rect As New Rectangle(0, 0, Me.Width, Me.Height)


            ' Underline fills the background and draws one line on the bottom pixel row. Label
            ' visibility and colors follow the header and footer properties.
            If ImpactBorderStyle = Classes.CustomControls.ImpactBorderStyle.Underline Then
                e.Graphics.FillRectangle(brush, rect)
                pen.Color = BorderColor
                e.Graphics.DrawLine(pen, 0, Height - 1, Width, Height - 1)
                lblHeaderText.Visible = HeaderVisible
                lblHeaderText.BackColor = HeaderBackColor
                lblFooterText.Visible = FooterVisible
                lblFooterText.BackColor = FooterBackColor

            ElseIf ImpactBorderStyle = ImpactBorderStyle.Classic Then

                ' Classic hides both labels whatever HeaderVisible and FooterVisible say.
                lblHeaderText.Visible = False
                lblFooterText.Visible = False

                e.Graphics.FillRectangle(brush, rect)
                pen.Color = BorderColor
                ' Subtracting 0.5 keeps the right and bottom edges of the rectangle inside the
                ' client area.
                e.Graphics.DrawRectangle(pen, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)

            ElseIf ImpactBorderStyle = ImpactBorderStyle.Rounded Then
                ' Taking the parent's BackColor makes the unpainted corner areas outside the
                ' rounded shape match the surroundings.
                If Me.Parent IsNot Nothing Then
                    Me.BackColor = Me.Parent.BackColor
                End If


                ' Each call excludes one corner square of side CornerDiameter from the current
                ' clip; some of these squares extend past the bounds. The fill below therefore
                ' leaves the four corners unpainted.
                e.Graphics.SetClip(New Rectangle(rect.Location, New Size(CornerDiameter, CornerDiameter)), Drawing2D.CombineMode.Exclude)
                e.Graphics.SetClip(New Rectangle(New Point(rect.Right - CornerDiameter, rect.Top), New Size(CornerDiameter * 2, CornerDiameter)), Drawing2D.CombineMode.Exclude)
                e.Graphics.SetClip(New Rectangle(New Point(rect.Left, rect.Bottom - CornerDiameter), New Size(CornerDiameter, CornerDiameter * 2)), Drawing2D.CombineMode.Exclude)
                e.Graphics.SetClip(New Rectangle(New Point(rect.Right - CornerDiameter, rect.Bottom - CornerDiameter), New Size(CornerDiameter * 2, CornerDiameter * 2)), Drawing2D.CombineMode.Exclude)

                e.Graphics.FillRectangle(brush, rect)

                ' The helper uses a fixed radius of 10, independent of CornerDiameter, and resets
                ' the clip, so everything drawn after this call is unclipped.
                FillRectangle(e.Graphics, brush, 0, 0, Width, Height, 10)
                lblHeaderText.Visible = HeaderVisible
                If HeaderVisible Then
                    lblHeaderText.BringToFront()
                    lblHeaderText.BackColor = HeaderBackColor

                    Using hb As New SolidBrush(HeaderBackColor)
                    ' Each top corner is covered with a circle of diameter 2 * CornerDiameter in
                    ' the header color. The band below starts at CornerDiameter / 2 + 6; for a
                    ' diameter of 8 that is 4 + 6 = 10. The band's height is the label height
                    ' minus the diameter.
                    e.Graphics.FillEllipse(hb, New Rectangle(0, 0, CornerDiameter * 2, CornerDiameter * 2))
                    e.Graphics.FillEllipse(hb, New Rectangle(Me.Width - CornerDiameter * 2, 0, CornerDiameter * 2, CornerDiameter * 2))

                    e.Graphics.FillRectangle(hb, New Rectangle(0, CornerDiameter / 2 + 6, Me.Width, lblHeaderText.Size.Height - CornerDiameter))
                    End Using
                Else

                    ' With the header hidden, the top corners are repainted in the background
                    ' color instead.
                    e.Graphics.FillEllipse(brush, New Rectangle(0, 0, CornerDiameter * 2, CornerDiameter * 2))
                    e.Graphics.FillEllipse(brush, New Rectangle(Me.Width - CornerDiameter * 2, 0, CornerDiameter * 2, CornerDiameter * 2))

                End If

                lblFooterText.Visible = FooterVisible
                If FooterVisible Then
                    lblFooterText.BringToFront()
                    lblFooterText.BackColor = FooterBackColor

                    Using fb As New SolidBrush(FooterBackColor)
                    ' Footer circles are anchored to the bottom edge, and the right one is shifted
                    ' 1 pixel left. The footer band starts at the label's top.
                    e.Graphics.FillEllipse(fb, New Rectangle(0, Me.Height - (CornerDiameter + CornerDiameter), CornerDiameter * 2, CornerDiameter * 2))
                    e.Graphics.FillEllipse(fb, New Rectangle(Me.Width - (CornerDiameter + CornerDiameter) - 1, Me.Height - (CornerDiameter + CornerDiameter), CornerDiameter * 2, CornerDiameter * 2))

                    e.Graphics.FillRectangle(fb, New Rectangle(0, lblFooterText.Top, Me.Width - 1, lblFooterText.Size.Height - CornerDiameter))
                    End Using
                Else
                    ' With the footer hidden, the bottom corners are repainted in the background
                    ' color.
                    e.Graphics.FillEllipse(brush, New Rectangle(0, Me.Height - (CornerDiameter + CornerDiameter), CornerDiameter * 2, CornerDiameter * 2))
                    e.Graphics.FillEllipse(brush, New Rectangle(Me.Width - (CornerDiameter + CornerDiameter) - 1, Me.Height - (CornerDiameter + CornerDiameter), CornerDiameter * 2, CornerDiameter * 2))

                End If

                ' The client rectangle is shrunk by 1 so the outline's right and bottom strokes
                ' stay on visible pixels. GetPath then rounds the outline with CornerDiameter.
                Dim rc As Rectangle = Me.ClientRectangle
                rc.Width -= 1
                rc.Height -= 1
                Using path As GraphicsPath = GetPath(rc, Me.CornerDiameter)
                    Using br As Brush = New SolidBrush(pen.Color)
                        e.Graphics.SmoothingMode = SmoothingMode.HighQuality
                        e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
                        Using p As New Pen(br, Me.BorderSize)
                            e.Graphics.DrawPath(p, path)
                        End Using
                    End Using
                End Using

            ElseIf ImpactBorderStyle = ImpactBorderStyle.Colorfull Then
                ' Colorfull paints like Classic but shows the labels according to their visibility
                ' and color properties.
                e.Graphics.FillRectangle(brush, rect)
                pen.Color = BorderColor
                e.Graphics.DrawRectangle(pen, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)
                lblHeaderText.Visible = HeaderVisible
                lblHeaderText.BackColor = HeaderBackColor
                lblFooterText.Visible = FooterVisible
                lblFooterText.BackColor = FooterBackColor

            ElseIf ImpactBorderStyle = Classes.CustomControls.ImpactBorderStyle.NoBorder Then

            Else
                ' Reached for any other enum value: only the border is drawn, and no background
                ' fill is done. NoBorder, above, draws nothing at all.
                e.Graphics.DrawRectangle(pen, 0, 0, Me.Width - 0.5F, Me.Height - 0.5F)
            End If
            pen.Dispose()
            brush.Dispose()


        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Builds a rounded-rectangle outline: r arrives as a radius and is doubled to give each arc's
    ''' bounding box, then clamped to the height and width. For a 249x199 rectangle with r = 8, four
    ''' 16x16 arcs sit at (0,0), (233,0), (233,183) and (0,183) and run clockwise from 180°. If r is
    ''' 0 or less, the path is a plain rectangle. On an exception the function returns Nothing.
    ''' </summary>
    Protected Function GetPath(ByVal rc As Rectangle, ByVal r As Integer) As GraphicsPath
        Try
            Dim x As Integer = rc.X
            Dim y As Integer = rc.Y
            Dim w As Integer = rc.Width

            Dim h As Integer = rc.Height
            r <<= 1
            Dim path As GraphicsPath = New GraphicsPath()
            If r > 0 Then
                If (r > h) Then r = h
                If (r > w) Then r = w
                path.AddArc(x, y, r, r, 180, 90)
                path.AddArc(x + w - r, y, r, r, 270, 90)
                path.AddArc(x + w - r, y + h - r, r, r, 0, 90)
                path.AddArc(x, y + h - r, r, r, 90, 90)
                path.CloseFigure()
            Else
                path.AddRectangle(rc)
            End If

            Return path

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Fills a rounded rectangle in two passes. First it excludes the four corner squares and fills
    ''' the remaining rectangle, then it resets the clip. Then it fills a path built from four arcs
    ''' of diameter radius * 2, which covers the corners.
    ''' </summary>
    Public Sub FillRectangle(ByVal g As Graphics, ByVal brush As Brush, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal radius As Integer)
        Try
            Dim rect As New Rectangle(x, y, width, height)
            Dim path As New GraphicsPath
            g.SetClip(New Rectangle(rect.Location, New Size(radius, radius)), Drawing2D.CombineMode.Exclude)
            g.SetClip(New Rectangle(New Point(rect.Right - radius, rect.Top), New Size(radius * 2, radius)), Drawing2D.CombineMode.Exclude)
            g.SetClip(New Rectangle(New Point(rect.Left, rect.Bottom - radius), New Size(radius, radius * 2)), Drawing2D.CombineMode.Exclude)
            g.SetClip(New Rectangle(New Point(rect.Right - radius, rect.Bottom - radius), New Size(radius * 2, radius * 2)), Drawing2D.CombineMode.Exclude)
            g.FillRectangle(brush, rect)
            g.ResetClip()

            ' The arcs are added top-left, top-right, bottom-left, bottom-right, and the path
            ' joins them in that order when it is filled.
            path.AddArc(rect.Left, rect.Top, radius * 2, radius * 2, 180, 90)
            path.AddArc(rect.Right - radius * 2, rect.Top, radius * 2, radius * 2, 270, 90)
            path.AddArc(rect.Left, rect.Bottom - radius * 2, radius * 2, radius * 2, 90, 90)
            path.AddArc(rect.Right - radius * 2, rect.Bottom - radius * 2, radius * 2, radius * 2, 0, 90)
            g.FillPath(brush, path)
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Opens a wizard for the current control.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean
        Try
            ' A control with an empty Name returns True without opening any wizard.
            If Me.Name = String.Empty Then
                Return True
            End If

            'If it's a cascadedropdown then we need to open different wizard.
            If TypeOf Me Is CascadingPanel Then
                ' The cascade wizard receives the host framework. On OK it writes back the fields,
                ' the Excel file, the sheet name and the pick-list table. On cancel nothing is
                ' written, but execution still reaches the flag and returns True.
                Dim Me1 As CascadingPanel = DirectCast(Me, CascadingPanel)

                Using wzd As New wzdDropdownCascade(DirectCast(Me, CascadingPanel), HostFramework)
                If wzd.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Me1.CascadingFields = wzd.GetFieldsString.ToString
                    Me1.CascadingExcelFile = wzd.GetCascadingExcelFile
                    Me1.PickListExcelSheetName = wzd.GetCascadingExcelSheetName
                    Me1.PickListTable = wzd.GetPickListTable
                End If
                End Using

            Else
                Using lbl As New wzdPanelControl(Me)
                ' The wizard edits its own PanelGallanex1 copy. Values are copied back only on OK;
                ' on cancel this control is left untouched and False is returned.
                If lbl.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    'transfer back from virtual to the original control.
                    'transfer everything to the actual control in question
                    Me.HeaderVisible = lbl.PanelGallanex1.HeaderVisible
                    Me.HeaderBackColor = lbl.PanelGallanex1.HeaderBackColor
                    Me.HeaderFont = lbl.PanelGallanex1.HeaderFont
                    Me.HeaderText = lbl.PanelGallanex1.HeaderText
                    Me.HeaderTextAlign = lbl.PanelGallanex1.HeaderTextAlign
                    ' Dock is copied together with the appearance values.
                    Me.Dock = lbl.PanelGallanex1.Dock
                    ' The style is assigned before CornerDiameter. Because the source getter
                    ' yields 0 unless the wizard's copy is Rounded, a non-rounded choice stores 0
                    ' here; that 0 is what appears if the style is later switched to Rounded.
                    Me.ImpactBorderStyle = lbl.PanelGallanex1.ImpactBorderStyle
                    Me.BackGroundColor = lbl.PanelGallanex1.BackGroundColor
                    Me.BorderColor = lbl.PanelGallanex1.BorderColor
                    Me.BorderSize = lbl.PanelGallanex1.BorderSize
                    Me.CornerDiameter = lbl.PanelGallanex1.CornerDiameter
                    Me.FooterVisible = lbl.PanelGallanex1.FooterVisible
                    Me.FooterBackColor = lbl.PanelGallanex1.FooterBackColor
                    Me.FooterFont = lbl.PanelGallanex1.FooterFont
                    Me.FooterText = lbl.PanelGallanex1.FooterText
                    Me.FooterTextAlign = lbl.PanelGallanex1.FooterTextAlign
                Else
                    Return False
                End If
                End Using

            End If

            ' Reached after a confirmed panel wizard or after the cascade branch, whatever its
            ' dialog result.
            Me.RunDesignerWizard = True

            Return True
        Catch ex As Exception
            ' Errors are shown to the user and logged under a fixed tag, and the function then
            ' falls through to return False.
            MessageBox.Show(ex.Message)
            LogError.Write(ex, "CompanyTextBox:LoadPreferences")
        End Try

        Return False

    End Function

End Class
End Namespace
