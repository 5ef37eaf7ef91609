' A standard WinForms group box filled light blue that hosts a hidden flat "Clear" button pinned 5
' pixels in from its top-right corner. ShowClearButton shows or hides the button and places it,
' and the Resize handler keeps it in place as the box changes size. Clicking the button asks for
' confirmation, then resets each direct child control by the member name found in that child's
' ACTPropertyName property. Finally it validates the owning form's children.
Imports System.ComponentModel

Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))> _
Public Class GroupBoxGallanex : Inherits GroupBox
    Public Sub New()
        Me.BackColor = Color.FromArgb(153, 204, 255)
        Me.btnClear = New Button
        Me.btnClear.Size = New Size(50, 20)
        Me.btnClear.Text = "Clear"
        Me.btnClear.FlatStyle = FlatStyle.Flat
        Me.btnClear.Visible = False

        Me.Controls.Add(Me.btnClear)
    End Sub
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _tooltip As String = String.Empty
    Private _ShowClearButton As Boolean = False
    Friend WithEvents btnClear As Button

    <Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property ShowClearButton() As Boolean
        Get
            Return _ShowClearButton
        End Get
        Set(ByVal value As Boolean)
            _ShowClearButton = value
            ' With Width 200 the button goes to 200 - 50 - 5 = 145, y = 5.
            btnClear.Location = New System.Drawing.Point(Me.Width - btnClear.Width - 5, 5)
            btnClear.Visible = value
            Me.Invalidate()
        End Set
    End Property

    <Category("Custom")> _
     <System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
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

    Private Sub Me_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        btnClear.Location = New System.Drawing.Point(Me.Width - btnClear.Width - 5, 5)
    End Sub

    Private Sub btnClear_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            ' No is the default button, so Enter dismisses the prompt without clearing.
            If MessageBox.Show("Clear all the fields in this panel?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim ctl As Object
                Dim sACT As String
                For Each ctl In Me.Controls
                    sACT = System.String.Empty
                    ' Controls without an ACTPropertyName property, including btnClear, keep an
                    ' empty name and are skipped.
                    If TypeDescriptor.GetProperties(ctl).Item("ACTPropertyName") IsNot Nothing Then
                        sACT = TypeDescriptor.GetProperties(ctl).Item("ACTPropertyName").GetValue(ctl)
                    End If
                    ' If the ACTPropertyName value is Nothing, ToUpper throws here; the Catch logs
                    ' it, and the loop stops at that control.
                    sACT = sACT.ToUpper
                    Select Case sACT
                        Case "VALUE"
                            ' Late-bound assignments that rely on Option Strict Off; a control
                            ' lacking the named member raises an exception into the Catch.
                            ctl.Value = 0
                        Case "TEXT"
                            ctl.Text = String.Empty
                        Case "CHECKED"
                            ctl.checked = False
                        Case "TEXTRTF"
                            ctl.TextRTF = String.Empty
                        Case "DATEVALUE"
                            ctl.DateValue = DBNull.Value
                        Case System.String.Empty
                        Case Else

                    End Select
                Next

                ' FindForm returns Nothing when the box is not on a form, and that case ends in
                ' the Catch.
                Me.FindForm().ValidateChildren()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnClear_click")
        End Try
    End Sub

End Class
End Namespace
