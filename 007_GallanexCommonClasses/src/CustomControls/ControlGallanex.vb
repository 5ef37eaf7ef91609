' A plain WinForms control that holds the ACT! binding settings the designer edits: the field
' name, the security list, and the bindable and removable flags, along with its own tooltip text
' and enabled and visible flags. Most properties only keep their value in a private field.
' isEnabled also changes the background colour, and isEnabled, isVisible and Tooltip each repaint
' the control through Invalidate. ACTFieldType and ACTPropertyName always return fixed values.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Gallanex.Common.Classes.CustomControls._ComponentEditors


Namespace CustomControls

    <ToolboxBitmap(GetType(Control))> _
    Public Class ControlGallanex : Inherits System.Windows.Forms.Control

        Private _ACTField As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _ACTSecurity As String = String.Empty

        ''' <summary>
        ''' Always reports a String field type; the value in _ACTFieldType is never read here.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return Act.Framework.Database.FieldDataType.String
            End Get
        End Property

        ''' <summary>
        ''' The value is stored in a Boolean field, so the String given to the setter is converted
        ''' on assignment and comes back as "True" or "False". Text that is not a Boolean, such as
        ''' "yes", makes the conversion throw.
        ''' </summary>
        <Browsable(False), CategoryAttribute("ACT!"), DefaultValueAttribute(True), DescriptionAttribute("Can the end-user remove this control from the form."), TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        <Browsable(True), CategoryAttribute("ACT!"), DescriptionAttribute("Set the ACT! field "), TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Browsable(True), CategoryAttribute("ACT!"), DescriptionAttribute("The users and/or teams which have privileges to this feild"), EditorAttribute(GetType(myFormPropertyEditor), GetType(UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <CategoryAttribute("ACT!"), BrowsableAttribute(False), DescriptionAttribute("Is this Bindable ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Always returns the name "Text". The property has no As clause, so callers get it typed
        ''' as Object.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName()
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' This flag is separate from Control.Enabled and does not block input; it only changes how
        ''' the control looks. False copies the parent's BackColor, so the control must already have
        ''' a Parent, and True sets the background to white.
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
        ''' Only stores the flag and repaints; Control.Visible is left unchanged.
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

        ''' <summary>
        ''' Setting the text triggers a repaint; the text is not handed to a ToolTip component here.
        ''' </summary>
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


    End Class


End Namespace
