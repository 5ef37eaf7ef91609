' Base button for the custom buttons, adding property-grid settings on top of the Windows Forms
' button. ButtonText keeps Text and a stored label in step: setting it writes both, and reading it
' before any set turns a Text that starts with a known button class name into a readable label.
' The removable flag is kept as a Boolean but exposed as text, converted implicitly both ways.
' Border settings are only stored, while the tooltip also triggers a repaint.
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls
Imports Act.UI
Imports Act.UI.Core
Imports Act.Shared.Collections
Imports Act.Framework.Database
Namespace CustomControls
<System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.Button))> _
Public Class ButtonGallanex
    Inherits System.Windows.Forms.Button

    Dim _ACTisRemovable As Boolean = True

    Dim _ACTFieldType As Act.Framework.Database.FieldDataType

    Dim _borderWidth As Integer = 1
    Dim _borderColor As Color = Color.Black
    Dim _tooltip As String = String.Empty

    Dim _buttontext As String = String.Empty
    ''' <summary>
    ''' Only stored and hidden from the property grid; setting it does not repaint.
    ''' </summary>
    <Browsable(False), Category("Custom")> _
  Public Property BorderWidth() As Integer
        Get
            Return _borderWidth
        End Get
        Set(ByVal value As Integer)
            _borderWidth = value

        End Set
    End Property
    <Browsable(False), Category("Custom")> _
    Public Property BorderColor() As Color
        Get
            Return _borderColor
        End Get
        Set(ByVal value As Color)
            _borderColor = value

        End Set
    End Property
    <Browsable(True), Category("Custom"), Description("The text on the button.")> _
    Public Property ButtonText() As String
        Get
            ' While no text has been set through ButtonText, a Text that starts with a known
            ' button class name becomes a label. For example, ButtonCancelGallanex2 becomes Cancel.
            ' Reading the property rewrites Text. No two prefixes overlap, so the order of the
            ' checks does not matter.
            If _buttontext = String.Empty Then

                If Text.StartsWith("ButtonOKGallanex") Then
                    Text = "OK"
                    Return "OK"

                ElseIf Text.StartsWith("ButtonCancelGallanex") Then
                    Text = "Cancel"
                    Return "Cancel"
                ElseIf Text.StartsWith("ButtonAttachFileGallanex") Then
                    Text = "Attach File"
                    Return "Attach File"
                ElseIf Text.StartsWith("ButtonActivityGallanex") Then
                    Text = "Create Activity"
                    Return "Create Activity"
                ElseIf Text.StartsWith("ButtonHistoryGallanex") Then
                    Text = "Create History"
                    Return "Create History"
                ElseIf Text.StartsWith("ButtonNoteGallanex") Then
                    Text = "Create Note"
                    Return "Create Note"
                ElseIf Text.StartsWith("ButtonDynamicGallanex") Then
                    Text = "Run Script"
                    Return "Run Script"
                ElseIf Text.StartsWith("ButtonMapitGallanex") Then
                    Text = "Map-It/Drive-it"
                    Return "Map-It/Drive-it"
                ElseIf Text.StartsWith("ButtonDynamicDLLGallanex") Then
                    Text = "Run Custom Code"
                    Return "Run Custom Code"
                Else
                    Return Text
                End If
            Else
                Return _buttontext
            End If
        End Get
        Set(ByVal value As String)
            ' An empty value is ignored, so once ButtonText has been set it cannot fall back to
            ' the name-based labels. From then on the getter returns the stored text even if Text
            ' is later changed elsewhere.
            If Not value = String.Empty Then
                Text = value
                _buttontext = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' With System flat style the operating system draws the button.
    ''' </summary>
    Public Sub New()

        UseVisualStyleBackColor = True
        FlatStyle = System.Windows.Forms.FlatStyle.System
    End Sub
    ''' <summary>
    ''' Returns the same fixed FieldDataType value, boxed as Object, for every instance.
    ''' </summary>
    <Browsable(False), Category("Custom")> _
    Public ReadOnly Property ACTFieldType() As Object
        Get
            Return CType(1, Act.Framework.Database.FieldDataType)
        End Get
    End Property
    ''' <summary>
    ''' The Boolean field is read and written as text through implicit conversion: a set of "False"
    ''' stores False, a get returns "True" or "False", and a string that is not a Boolean or number
    ''' throws InvalidCastException.
    ''' </summary>
    <Browsable(False), Category("ACT!"), TypeConverter(GetType(DesignerTypeConverter)), Description("Can the end-user remove this control from the form."), DefaultValue(True)> _
Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the text and calls Invalidate so the control repaints.
    ''' </summary>
    <Browsable(True), Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Invalidate()
        End Set
    End Property

End Class
End Namespace
