' A panel with a blue default background (orange for PanelCascadeGallanex) that hosts a hidden
' "Clear" button pinned 5 pixels from its top-right corner. Clicking the button confirms, then
' resets each direct child by its ACTPropertyName name and validates the owning form. Text is kept
' in a private field instead of the base control. Borders are set through Border, while the
' shadowing BorderStyle is hidden and ignores writes. Resize routes through PostionControls to
' keep the button in place.
Imports System.ComponentModel

Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.Panel))> _
Public Class PanelGallanex
    Inherits Panel
    Private _ACTisRemovable As Boolean = True
    Private _tooltip As String = String.Empty
    Private _text As String = String.Empty
    ''' <summary>
    ''' True from a MouseHover until the next MouseLeave.
    ''' </summary>
    Private isHovering As Boolean = False
    Private _tempBackColor As Color
    Private _ShowClearButton As Boolean = False
    Friend WithEvents btnClear As Button
    Private _ShowCollpaseButton As Boolean = False
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents pnlTotal As System.Windows.Forms.Panel

    <Category("Custom")> _
    <DefaultValue(False)> _
    <System.ComponentModel.Browsable(True)> _
    Public Property ShowClearButton() As Boolean
        Get
            Return _ShowClearButton
        End Get
        Set(ByVal value As Boolean)
            _ShowClearButton = value
            ' With Width 300 the button lands at 300 - 50 - 5 = 245, y = 5.
            btnClear.Location = New System.Drawing.Point(Me.Width - btnClear.Width - 5, 5)
            btnClear.Visible = value
            Me.Invalidate()
        End Set
    End Property

    ''BorderWidth are deprecated.  Instead, please use the new Border property.
    <System.ComponentModel.Browsable(True)> _
    <Obsolete("BorderWidth are deprecated.  Instead, please use the new Border property.")> _
    Private Property BorderWidth() As Integer
        Get
            ' Always returns -1 and discards any assigned value.
            Return -1
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property
    Private Property tempBackColor() As Color
        Get
            Return _tempBackColor
        End Get
        Set(ByVal value As Color)
            _tempBackColor = value
        End Set
    End Property

    <Description("Can the end-user remove this control from the form.")> _
    <System.ComponentModel.Browsable(False)> _
    <DefaultValue(True)> _
    <Category("ACT!")> _
     <TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            ' String-typed over a Boolean: reads give "True" or "False", and a non-Boolean string
            ' fails to convert on set.
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    <DefaultValue(True)> _
     <Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

    <Browsable(False), Category("Custom")> _
    Public Overrides Property Text() As String
        Get
            ' Text lives only in _text and is never passed to the base Panel, so reading it
            ' returns just what was set through this override.
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Custom"), Description("Border style of the panel.")> _
    <DefaultValue(BorderStyle.None)> _
    <System.ComponentModel.Browsable(True)> _
    Public Property Border() As BorderStyle
        Get
            ' Reads and writes the base BorderStyle directly; this is the designer-visible way to
            ' set the border.
            Return MyBase.BorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            MyBase.BorderStyle = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Custom"), Description("Border style of the panel."), DefaultValue(BorderStyle.None)> _
    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property BorderStyle() As BorderStyle
        Get

        End Get
        Set(ByVal value As BorderStyle)

        End Set
    End Property
    Public Sub New()
        ' The type test runs here in the base constructor, so a PanelCascadeGallanex gets the
        ' orange default and every other panel gets the blue one.
        If TypeOf Me Is PanelCascadeGallanex Then
            Me.BackColor = Color.FromArgb(255, 204, 153)
        Else
            Me.BackColor = Color.FromArgb(153, 204, 255)
        End If

        Me.btnClear = New Button
        Me.btnClear.Size = New Size(50, 20)
        Me.btnClear.Text = "Clear"
        Me.btnClear.FlatStyle = FlatStyle.Flat
        Me.btnClear.Visible = False

        Me.Controls.Add(Me.btnClear)
    End Sub

    Private Sub Me_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseHover
        Try
            isHovering = True
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PanelGallanex:MouseHover")
        End Try
    End Sub
    Private Sub Me_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseLeave
        Try
            isHovering = False
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "PanelGallanex:MouseHover")
        End Try
    End Sub
    Private Sub Me_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        PostionControls()
    End Sub

    ''' <summary>
    ''' Friend so other code in the assembly can re-pin the button after changing its size or the
    ''' panel width.
    ''' </summary>
    Friend Sub PostionControls()
        btnClear.Location = New System.Drawing.Point(Me.Width - btnClear.Width - 5, 5)
    End Sub

    Private Sub btnClear_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            If MessageBox.Show("Clear all the fields in this panel?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim ctl As Object
                Dim sACT As String
                ' Only direct children are visited, including btnClear, which has no
                ' ACTPropertyName and is skipped.
                For Each ctl In Me.Controls
                    sACT = System.String.Empty
                    If TypeDescriptor.GetProperties(ctl).Item("ACTPropertyName") IsNot Nothing Then
                        sACT = TypeDescriptor.GetProperties(ctl).Item("ACTPropertyName").GetValue(ctl)
                    End If
                    ' Guards against a Nothing value before ToUpper, so such controls fall into
                    ' the empty-name no-op case.
                    If sACT Is Nothing Then sACT = System.String.Empty
                    sACT = sACT.ToUpper
                    Select Case sACT
                        Case "VALUE"
                            ' Late-bound member assignments rely on Option Strict Off; a missing
                            ' member throws into the Catch, and children already cleared stay
                            ' cleared.
                            ctl.Value = 0
                        Case "TEXT"
                            ctl.Text = String.Empty
                        Case "CHECKED"
                            ctl.checked = False
                        Case "TEXTRTF"
                            ctl.TextRTF = String.Empty
                        Case "DATEVALUE"
                            ' Date fields are reset to DBNull rather than to a date.
                            ctl.DateValue = DBNull.Value
                        Case System.String.Empty
                        Case Else

                    End Select
                Next

                ' Revalidates the whole owning form; when the panel has no form, FindForm returns
                ' Nothing and the call ends in the Catch.
                Me.FindForm().ValidateChildren()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnClear_click")
        End Try
    End Sub

End Class
End Namespace
