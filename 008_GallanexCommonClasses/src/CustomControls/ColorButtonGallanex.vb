' Extends the Janus UIColorButton with ACT!-oriented designer properties and keeps a private copy
' of the chosen colour. That copy is exposed as an ARGB integer through ValueColor, which is the
' property that ACTPropertyName names. The copy is kept in step from two directions. Setting
' ValueColor pushes the colour into SelectedColor, while the SelectedColorChanged and ButtonClick
' handlers copy the picker's colour back. isEnabled, isVisible and Tooltip store their value and
' repaint, and isEnabled also switches BackColor between the parent's colour and white.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports Janus.Windows.EditControls
Imports Act.Framework
Imports Act.Framework.Database
Imports System.ComponentModel
Imports System.Drawing.Design

Namespace CustomControls

    <ToolboxBitmap(GetType(UIColorButton))> _
    Public Class ColorButtonGallanex
        Inherits UIColorButton

        ''' <summary>
        ''' Holds the last colour taken from the picker or from ValueColor, and ValueColor reads and
        ''' writes it as a packed ARGB integer.
        ''' </summary>
        Private _Color As Color
        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _ACTSecurity As String = String.Empty

        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As FieldDataType
            Get
                ' Reports Unknown for every instance, whatever field ACTField names.
                Return Act.Framework.Database.FieldDataType.Unknown
            End Get
        End Property

        <Browsable(False)> _
        <Category("ACT!")> _
        <DefaultValue(True)> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        <Description("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property

        'ACT Specific Properties

        <Category("ACT!")> _
        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        <Browsable(True)> _
        <Description("Set the ACT! field ")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property


        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <Description("The users and/or teams which have privileges to this feild")> _
        <Browsable(True)> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property


        <Browsable(False)> _
        <Description("Is this Bindable ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        ' Custom Added Properties

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' Names the property that carries this control's value, which is the integer
                ' ValueColor defined below.
                Return "ValueColor"
            End Get
        End Property

        <Browsable(False)> _
        Public Property ValueColor() As Integer
            Get
                ' Returns the packed ARGB value. For example, opaque red packs to &HFFFF0000,
                ' which reads back as -65536 in an Integer.
                Return _Color.ToArgb
            End Get
            Set(ByVal Value As Integer)
                ' FromArgb(-65536) rebuilds opaque red. The colour is stored first and then handed
                ' to SelectedColor so the button shows it.
                _Color = Color.FromArgb(Value)
                Me.SelectedColor = _Color
            End Set
        End Property

        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
                ' Disabling borrows the parent's BackColor, so the control must already have a
                ' Parent when this is set to False. Enabling always sets white rather than
                ' restoring an earlier colour.
                If Not (Value) Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                _isVisible = Value
                ' The value is only stored here, and the repaint makes the change show.
                Me.Invalidate()
            End Set
        End Property


        <Browsable(True)> _
        <Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return _tooltip

            End Get
            Set(ByVal Value As String)
                _tooltip = Value
                Me.Invalidate()
            End Set
        End Property

        <Category("Data")> _
        <Editor("System.Windows.Forms.Design.DataMemberListEditor,System.Design", GetType(UITypeEditor))> _
        Public Sub New()
            MyBase.New()
            ' ButtonClick is wired only when DesignMode is False at construction time.
            If Not (Me.DesignMode) Then
                AddHandler Me.ButtonClick, AddressOf ColorButtonGallanex_ButtonClick
            End If
        End Sub

        Private Sub ColorButtonGallanex_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
            Try
                ' _Color follows the picker when the button is clicked and when the colour
                ' changes. On an error it is logged and the previous colour is kept.
                _Color = ColorPicker.SelectedColor
            Catch ex As Exception
                ' The error is written to the shared log under this handler's name and is not
                ' rethrown, so the click ends normally.
                Gallanex.Common.Utilities.LogError.Write(ex, "ColorButtonGallanex_ButtonClick")
            End Try

        End Sub

        Private Sub Me_Changed() Handles MyBase.SelectedColorChanged

            Try
                ' Keeps _Color equal to the base control's SelectedColor each time that event
                ' fires.
                _Color = Me.SelectedColor

            Catch ex As Exception
                Throw ex
            End Try

        End Sub


    End Class
End Namespace
