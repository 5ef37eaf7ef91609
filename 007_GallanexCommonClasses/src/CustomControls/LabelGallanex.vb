' A transparent label with a LabelText property that follows the base Text, a tooltip string, and
' the ACT! settings the designer edits: field name, security list and removable flag. The ACT!
' properties only store their values. ACTFieldType is always String, and setting Tooltip repaints
' the control.
Imports System.Windows.Forms
Imports System.ComponentModel

Imports Act.Framework

Imports Act.Framework.Database
Imports Gallanex.Common.Classes.CustomControls._ComponentEditors
Imports System.Drawing.Design

Namespace CustomControls

    <ToolboxBitmap(GetType(Label))> _
    Public Class LabelGallanex : Inherits Label

        Public Event IsDirtyChanged As EventHandler

        ''' <summary>
        ''' Copy of the base Text used by LabelText. The getter brings it back in line whenever Text
        ''' has changed by another route.
        ''' </summary>
        Private _label As String = String.Empty

        'ACT!
        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Boolean storage behind the String property ACTisRemovable.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _tooltip As String = String.Empty
        Private _ACTSecurity As String = String.Empty


        ''' <summary>
        ''' The backing value is refreshed from the base Text whenever they differ, so later
        ''' changes to Text are seen here. For example, if Text is "Name" at the first read,
        ''' this returns "Name", and it returns "Title" after Text is set to "Title".
        ''' </summary>
        <BrowsableAttribute(True), CategoryAttribute("Custom")> _
      Public Property LabelText() As String
            Get
                If _label <> MyBase.Text Then
                    _label = MyBase.Text
                End If
                Return _label
            End Get
            Set(ByVal value As String)
                ' Writing both the copy and the base Text keeps them equal, so the next read does
                ' not need to resync.
                _label = value
                MyBase.Text = value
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
        ''' Always reports String; the _ACTFieldType field is not read.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return Act.Framework.Database.FieldDataType.String
            End Get
        End Property

        ''' <summary>
        ''' The String set here is converted to the Boolean field and read back as "True" or
        ''' "False". Text that is not a Boolean makes the conversion throw.
        ''' </summary>
        <CategoryAttribute("ACT!"), BrowsableAttribute(False), DefaultValueAttribute(True), DescriptionAttribute("Can the end-user remove this control from the form."), TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other controls, this one marks ACTField as not browsable, so the field name
        ''' is hidden from the property grid.
        ''' </summary>
        <BrowsableAttribute(False), CategoryAttribute("ACT!"), DescriptionAttribute("Set the ACT! field "), TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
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

        ''' <summary>
        ''' The base constructor runs first, then the background is made transparent.
        ''' </summary>
        Public Sub New()

            MyBase.new()

            'Set to give them something to work with 
            Me.BackColor = Color.Transparent

        End Sub


    End Class

End Namespace
