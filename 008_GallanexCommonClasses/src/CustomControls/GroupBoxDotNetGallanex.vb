' A DotNetBar group panel styled with a flat light-blue, square-cornered look that hosts one
' hidden flat button pinned near its top-right corner. Two properties share that single button:
' one gives it a 50 x 20 "Clear" look, the other a 10 x 10 "x" look, so whichever was set last
' decides its style. Clicking it asks for confirmation, then resets each direct child control
' according to the name that child exposes through an ACTPropertyName property. After that it asks
' the owning form to validate its children. A Resize handler keeps the button 8 pixels in from the
' right edge.
Imports System.ComponentModel

Namespace CustomControls
''' <summary>
''' Group panel with the same confirm-and-clear button as PanelGallanex. ShowClearButton and
''' ShowMiniClearButton both restyle that one button.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))> _
Public Class GroupBoxDotNetGallanex : Inherits DevComponents.DotNetBar.Controls.GroupPanel

    Public Sub New()

        ' This goes through the HeaderText property below, which writes both the base Text and
        ' _headertext. Field initializers have already run at this point, so the value is not
        ' overwritten afterwards.
        Me.HeaderText = "Group header"
        Me.BackColor = Color.Transparent
        ' Both gradient colors are the same, so the panel body paints as one flat color rather
        ' than a gradient.
        Me.Style.BackColor = Color.FromArgb(153, 204, 255)
        Me.Style.BackColor2 = Color.FromArgb(153, 204, 255)
        Me.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square

        ' The button is added to the panel's own Controls, so it moves with the panel and is also
        ' visited by the clear loop in btnClear_click.
        Me.btnClear = New Button
        Me.btnClear.Size = New Size(50, 20)
        Me.btnClear.Text = "Clear"
        Me.btnClear.FlatStyle = FlatStyle.Flat
        Me.btnClear.Visible = False

        Me.Controls.Add(Me.btnClear)
    End Sub

    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _ShowClearButton As Boolean = False
    Private _ShowMiniClearButton As Boolean = False
    Friend WithEvents btnClear As Button

    <Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property ShowClearButton() As Boolean
        Get
            Return _ShowClearButton
        End Get
        Set(ByVal value As Boolean)
            _ShowClearButton = value
            btnClear.Text = "Clear"
            btnClear.ResetFont()
            btnClear.Size = New Size(50, 20)
            ' Right-aligns the button 8 pixels from the edge. For example, with Width 200: 200 -
            ' 50 - 8 = 142, at y = 2.
            btnClear.Location = New System.Drawing.Point(Me.Width - btnClear.Width - 8, 2)
            ' Visibility follows this value alone, so setting it to False hides the button even
            ' while ShowMiniClearButton is still True.
            btnClear.Visible = value
            Me.Invalidate()
        End Set
    End Property
    <Category("Custom")> _
<System.ComponentModel.Browsable(True)> _
Public Property ShowMiniClearButton() As Boolean
        Get
            Return _ShowMiniClearButton
        End Get
        Set(ByVal value As Boolean)
            _ShowMiniClearButton = value
            If value Then
                ' This shrinks the shared button to a 10 x 10 "x" in a 6-point bold font.
                ' ShowClearButton sets the text, size and font back.
                btnClear.Text = "x"
                btnClear.Font = New Font(btnClear.Font.FontFamily, 6, FontStyle.Bold)
                btnClear.Width = 10
                btnClear.Height = 10
                ' With Width 200 the mini button sits at 200 - 10 - 8 = 182, y = 2.
                btnClear.Location = New System.Drawing.Point(Me.Width - btnClear.Width - 8, 2)
            End If

            ' The button stays visible if either flag is on. Turning the mini flag off while
            ' ShowClearButton is True leaves the button visible but still in its mini style,
            ' because nothing restores it on this path.
            btnClear.Visible = value OrElse _ShowClearButton
            Me.Invalidate()
        End Set
    End Property

    <Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
Public Property HeaderText() As String
        Get
            ' Falls back to the base Text until a non-empty header has been set through this
            ' property.
            If _headertext = String.Empty Then
                Return MyBase.Text
            Else
                Return _headertext
            End If
        End Get
        Set(ByVal value As String)
            ' Empty strings are ignored, so the header can't be cleared to blank this way; the
            ' previous text stays.
            If value <> String.Empty Then
                MyBase.Text = value
                _headertext = value
            End If
        End Set
    End Property
    Private _tooltip As String = String.Empty
    <Category("Custom")> _
     <System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
        End Set
    End Property
    Private _headertext As String = String.Empty
    Private _BackColorWebTop As System.Drawing.Color
    <Category("Custom")> _
<System.ComponentModel.Browsable(True)> _
Public Property BackColorWebTop() As System.Drawing.Color
        Get
            Return _BackColorWebTop
        End Get
        Set(ByVal value As System.Drawing.Color)
            _BackColorWebTop = value
        End Set
    End Property

    Private _BackColorWebBottom As System.Drawing.Color
    <Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property BackColorWebBottom() As System.Drawing.Color
        Get
            Return _BackColorWebBottom
        End Get
        Set(ByVal value As System.Drawing.Color)
            _BackColorWebBottom = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Fixed constant; the _ACTFieldType field is never read.
            Return Act.Framework.Database.FieldDataType.LongCharA
        End Get
    End Property

    <Description("Can the end-user remove this control from the form.")> _
    <System.ComponentModel.Browsable(False)> _
    <DefaultValue(True)> _
      <Category("ACT!")> _
    <TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    'Begin Methods
    Private Sub Me_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' Uses the button's current width, so the offset is correct for both the full-size and the
        ' mini style.
        btnClear.Location = New System.Drawing.Point(Me.Width - btnClear.Width - 8, 2)
    End Sub
    Private Sub btnClear_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            ' Button2 (No) is the default, so pressing Enter on the prompt does not clear
            ' anything.
            If MessageBox.Show("Clear all the fields in this panel?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim ctl As Object
                Dim sACT As String
                ' Only direct children are visited; controls inside nested containers are left
                ' unchanged.
                For Each ctl In Me.Controls
                    sACT = System.String.Empty
                    ' The property is looked up by name through TypeDescriptor, so any control
                    ' type can opt in. Controls without it, including btnClear itself, keep an
                    ' empty name and fall through to the no-op case.
                    If TypeDescriptor.GetProperties(ctl).Item("ACTPropertyName") IsNot Nothing Then
                        sACT = TypeDescriptor.GetProperties(ctl).Item("ACTPropertyName").GetValue(ctl)
                    End If
                    If sACT Is Nothing Then sACT = System.String.Empty
                    ' Upper-casing makes the match case-insensitive, so "Text" or "text" both
                    ' select the TEXT case.
                    sACT = sACT.ToUpper
                    Select Case sACT
                        Case "VALUE"
                            ' These late-bound assignments compile only with Option Strict Off. If
                            ' the named member is missing, the exception lands in the Catch, and
                            ' children already cleared stay cleared.
                            ctl.Value = 0
                        Case "TEXT"
                            ctl.Text = String.Empty
                        Case "CHECKED"
                            ctl.checked = False
                        Case "TEXTRTF"
                            ctl.TextRTF = String.Empty
                        Case "DATEVALUE"
                            ' Date fields are reset to DBNull rather than a date value.
                            ctl.DateValue = DBNull.Value
                        Case System.String.Empty
                        Case Else
                    End Select
                Next
                ' Re-runs validation on the whole owning form after clearing. If the panel is not
                ' on a form, FindForm returns Nothing and the call throws into the Catch.
                Me.FindForm().ValidateChildren()
            End If
        Catch ex As Exception
            ' Failures are logged and not rethrown, so the click never propagates an exception.
            Gallanex.Common.Utilities.LogError.Write(ex, "btnClear_click")
        End Try
    End Sub
    'End Methods
End Class
End Namespace
