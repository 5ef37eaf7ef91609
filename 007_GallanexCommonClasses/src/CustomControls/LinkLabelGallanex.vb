' A link label that passes its own Text to the operating system shell through Process.Start when
' the link is clicked, so the text itself is the target, such as a web address, file path or
' program. It also holds the ACT! settings and display flags used by the other custom controls.
' Apart from the click handler, its properties only store values: isEnabled changes the background
' colour, isEnabled, isVisible and Tooltip repaint, and ACTFieldType and ACTPropertyName always
' return fixed values.
Imports System.ComponentModel.TypeConverter
Imports System.Windows.Forms.LinkLabel
Imports System.ComponentModel
Imports System.Drawing.Design

Imports Act.Framework.Database
Imports Gallanex.Common.Classes.CustomControls._ComponentEditors

Namespace CustomControls

    <ToolboxBitmap(GetType(LinkLabel))> _
    Public Class LinkLabelGallanex : Inherits LinkLabel

        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _ACTSecurity As String = String.Empty

        ''' <summary>
        ''' Always String, whatever _ACTFieldType holds.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return Act.Framework.Database.FieldDataType.String
            End Get
        End Property

        ''' <summary>
        ''' The backing field is Boolean, so the String value is converted when set and read back as
        ''' "True" or "False".
        ''' </summary>
        <Browsable(False), CategoryAttribute("ACT!"), DefaultValueAttribute(True), TypeConverterAttribute(GetType(DesignerTypeConverter)), DescriptionAttribute("Can the end-user remove this control from the form.")> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property


        <Browsable(True), CategoryAttribute("ACT!"), TypeConverterAttribute(GetType(ACTCustomTableFieldList)), DescriptionAttribute("Set the ACT! field ")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Browsable(True), CategoryAttribute("ACT!"), EditorAttribute(GetType(myFormPropertyEditor), GetType(UITypeEditor)), DescriptionAttribute("The users and/or teams which have privileges to this feild")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property


        <Browsable(False), CategoryAttribute("ACT!"), DescriptionAttribute("Is this Bindable ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Always returns "Text" and is typed as Object because it has no As clause.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName()
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' False copies the parent's BackColor, which requires a Parent; True sets white. Neither
        ''' value changes LinkLabel.Enabled.
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                If value = False Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Repaints only; Control.Visible is not changed.
        ''' </summary>
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        <BrowsableAttribute(True), CategoryAttribute("Custom")> _
      Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The handler is declared without the event's sender and argument parameters, which VB
        ''' accepts through relaxed delegate conversion. It handles every link area of the label the
        ''' same way.
        ''' </summary>
        Private Sub Mybase_LinkClicked() Handles MyBase.LinkClicked
            Try
                ' The whole Text is the target, not the text of a link area. If Text cannot be
                ' opened, the exception is swallowed and the click does nothing.
                Process.Start(Me.Text)
            Catch ex As Exception
                'Do nothing
            End Try

        End Sub


    End Class

End Namespace
