' Base panel for the custom controls: it picks its back color from its runtime type, owns a Clear
' button pinned to the top-right corner, and declares the lblTotal and pnlTotal fields that
' subclasses fill in. The button stays hidden until ShowClearButton is set, and its position is
' recomputed on every resize and whenever that property changes. Clicking it asks for
' confirmation, resets each direct child according to that child's ACTPropertyName value through
' late-bound member access, and then validates the whole form. Text, Tooltip and ACTisRemovable
' are only stored in fields here.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Namespace CustomControls

    <ToolboxBitmap(GetType(Panel))>
    Public Class PanelGallanex : Inherits Panel

#Region "Properties"
        ''' <summary>
        ''' Declared Friend WithEvents so subclasses in this assembly can assign these fields and
        ''' attach Handles clauses to them; only btnClear is created in this class, while lblTotal
        ''' and pnlTotal stay Nothing until a subclass builds them.
        ''' </summary>
        Friend WithEvents btnClear As Button
        Friend WithEvents lblTotal As Label
        Friend WithEvents pnlTotal As Panel

        Private _ACTisRemovable As Boolean = True
        Private _tooltip As String = String.Empty
        Private _text As String = String.Empty
        Private isHovering As Boolean = False
        Private _tempBackColor As Color = Nothing
        Private _ShowClearButton As Boolean = False
        Private _ShowCollpaseButton As Boolean = False

        ''' <summary>
        ''' Create a clear button in the right corner of the panel
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

            ' TypeOf Me sees the runtime type even inside the base constructor.
            ' PanelCascadeGallanex gets orange, and every other panel, PanelTotalGallanex included,
            ' gets blue.
            If (TypeOf Me Is PanelCascadeGallanex) Then
                Me.BackColor = Color.FromArgb(255, 204, 153)
            Else
                Me.BackColor = Color.FromArgb(153, 204, 255)
            End If

            ' Starts hidden and without a location of its own; PostionControls and the
            ' ShowClearButton setter give it its place.
            btnClear = New Button
            btnClear.Size = New Size(50, 20)
            btnClear.Text = "Clear"
            btnClear.FlatStyle = FlatStyle.Flat
            btnClear.Visible = False
            Me.Controls.Add(btnClear)

        End Sub


        <Browsable(True)>
        <Category("Custom")>
        <DefaultValue(False)>
        Public Property ShowClearButton As Boolean
            Get
                Return _ShowClearButton
            End Get
            Set(value As Boolean)
                _ShowClearButton = value

                ' Placed from the current width, 5 pixels in from the right and top edges, so
                ' showing the button never depends on a Resize having happened first.
                btnClear.Location = New Point(Me.Width - btnClear.Width - 5, 5)
                btnClear.Visible = value
                Invalidate()
            End Set
        End Property

        <Browsable(True)>
        <Obsolete("BorderWidth are deprecated.  Instead, please use the new Border property.")>
        Private Property BorderWidth As Integer
            Get
                Return 0
            End Get
            Set(ByVal value As Integer)


            End Set
        End Property

        Private Property tempBackColor As Color
            Get
                Return _tempBackColor
            End Get
            Set(value As Color)
                _tempBackColor = value
            End Set
        End Property

        ''' <summary>
        ''' Exposed as String but backed by a Boolean field, so VB converts the value on each
        ''' access. The getter returns "True" or "False" and the setter accepts those strings, while
        ''' text that does not convert throws InvalidCastException.
        ''' </summary>
        <Category("ACT!")>
        <DefaultValue(True)>
        <TypeConverter(GetType(DesignerTypeConverter))>
        <Browsable(False)>
        <Description("Can the end-user remove this control from the form.")>
        Public Property ACTisRemovable As String
            Get
                Return _ACTisRemovable
            End Get
            Set(value As String)
                _ACTisRemovable = value
            End Set
        End Property

        <Browsable(False)>
        <Category("Custom")>
        <DefaultValue(True)>
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Kept in a private field rather than passed on to Control.Text; the Invalidate call only
        ''' requests a repaint.
        ''' </summary>
        <Category("Custom")>
        <Browsable(False)>
        Public Overrides Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                Invalidate()
            End Set
        End Property

        <Category("Custom")>
        <Browsable(True)>
        <DefaultValue(BorderStyle.None)>
        <Description("Border style of the panel.")>
        Public Property Border As BorderStyle
            Get
                Return BorderStyle
            End Get
            Set(ByVal value As BorderStyle)
                BorderStyle = value
                Invalidate()
            End Set
        End Property

        <Category("Custom")>
        <Browsable(False)>
        <DefaultValue(BorderStyle.None)>
        <Description("Border style of the panel.")>
        Public Shadows Property BorderStyle As BorderStyle
            Get

            End Get
            Set(ByVal value As BorderStyle)

            End Set
        End Property

#End Region

        Private Sub Me_MouseHover(sender As Object, e As EventArgs) Handles MyBase.MouseHover
            Try
                isHovering = True
            Catch ex As Exception
                LogError.Write(ex, "PanelGallanex:MouseHover")
            End Try
        End Sub

        Private Sub Me_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave
            Try
                isHovering = False

            Catch ex As Exception
                LogError.Write(ex, "PanelGallanex:MouseHover")
            End Try
        End Sub

        ''' <summary>
        ''' Keeps the Clear button pinned to the top-right corner whenever the panel size changes.
        ''' </summary>
        Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
            PostionControls()

        End Sub

        ''' <summary>
        ''' Declared Friend so subclasses in this assembly can reapply the layout. The x position is
        ''' the width minus the button width minus 5, so a 300-pixel-wide panel with the 50-pixel
        ''' button gives x = 245 and y = 5.
        ''' </summary>
        Friend Sub PostionControls()

            btnClear.Location = New Point(Me.Width - btnClear.Width - 5, 5)
        End Sub

        Private Sub btnClear_click(sender As Object, e As EventArgs) Handles btnClear.Click
            Try

                ' Button2 makes No the default answer, so pressing Enter on the dialog leaves the
                ' panel untouched.
                If (MessageBox.Show("Clear all the fields in this panel?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes) Then
                    ' Only direct children are visited; controls inside nested containers, such as
                    ' lblTotal inside pnlTotal, are not cleared. The loop variable is typed
                    ' Object, so the member accesses below are late-bound and resolved at run
                    ' time.
                    For Each control As Object In Me.Controls
                        Dim case2 As String = String.Empty
                        ' TypeDescriptor returns Nothing for a control that has no ACTPropertyName
                        ' property, which leaves case2 empty so the control falls into the empty
                        ' case and is skipped. If the property exists but holds Nothing,
                        ' case2.ToUpper throws.
                        If TypeDescriptor.GetProperties(control)("ACTPropertyName") IsNot Nothing Then
                            case2 = TypeDescriptor.GetProperties(control)("ACTPropertyName").GetValue(control)
                        End If

                        ' ToUpper makes the match case-insensitive, so "Value" and "value" both
                        ' pick the VALUE branch, and a name that matches no case is left alone. A
                        ' control that lacks the named member throws MissingMemberException, which
                        ' ends the loop for the remaining controls and skips ValidateChildren.
                        Select Case (case2.ToUpper)
                            Case "VALUE"
                                control.Value = 0

                            Case "TEXT"
                                control.Text = String.Empty

                            Case "CHECKED"
                                control.checked = False

                            Case "TEXTRTF"
                                control.TextRTF = String.Empty

                            Case "DATEVALUE"
                                control.DateValue = DBNull.Value

                            Case String.Empty
                                ' Nothing


                        End Select
                    Next

                    ' Runs validation on the whole form after the values change. FindForm returns
                    ' Nothing when the panel is not on a form, and the resulting exception is
                    ' logged below.
                    Me.FindForm.ValidateChildren()
                End If

            Catch ex As Exception
                LogError.Write(ex, "btnClear_click")

            End Try

        End Sub


    End Class
End Namespace
