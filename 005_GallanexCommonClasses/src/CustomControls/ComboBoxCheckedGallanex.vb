' Extends the WinForms ComboBox with ACT! binding metadata used by the designer and by field
' binding: the field alias, security string, bindable and removable flags, a fixed field type and
' the bound property name. isEnabled, isVisible and Tooltip store interface state and request a
' repaint. isEnabled also switches the background between the parent's color and white.
' OnParentChanged keeps that color in step when a disabled box is given a new parent.
Imports System
Imports System.ComponentModel
Imports Gallanex.Common.DocEngine.CustomFields
Imports Act.Framework.Database

Namespace CustomControls

<ToolBoxBitmap(GetType(System.Windows.Forms.ComboBox))>
Public Class ComboBoxCheckedGallanex : Inherits ComboBox

    Private _ACTFieldType As FieldDataType

    Public Sub New()
    End Sub

    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the FieldDataType value 1 for every instance. It is not read from any field.
    ''' </summary>
    <Browsable(False)> _
    Public Readonly Property ACTFieldType As FieldDataType
        Get
            Return CType(1, FieldDataType)
        End Get
    End Property


#Region "Act! Property "

    ''' <summary>
    ''' The string is converted implicitly to the Boolean backing field and back. Text that VB
    ''' cannot convert to Boolean throws InvalidCastException.
    ''' </summary>
    <Category("ACT!")>
    <DefaultValue(True)>
    <Browsable(False)>
    <Description("Can the end-user remove this control from the form.")>
    <TypeConverter(GetType(Gallanex.Common.DocEngine.CustomFields.DesignerTypeConverter))>
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
    Private _ACTisRemovable As Boolean = True

    Private _ACTField As String = [String].Empty
    ''' <summary>
    ''' Field alias chosen in the designer. It is stored without lookup or validation.
    ''' </summary>
    <Category("ACT!")>
    <Browsable(True)>
    <Description("Set the ACT! field ")>
    <TypeConverter(GetType(ACTCustomTableFieldList))>
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property


    Private _ACTSecurity As String = [String].Empty
    <Category("ACT!")>
    <Browsable(True)>
    <Description("The users and/or teams which have privileges to this feild")>
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    Private _ACTBindable As Boolean = True
    <Browsable(False)>
    <Description("Is this Bindable ")>
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    ''' <summary>
    ''' This is the property name handed to field binding. It differs from ControlGallanex and
    ''' ACTBase, which report "Text".
    ''' </summary>
    <BrowsableAttribute(False)>
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "Values"
        End Get
    End Property



#End Region

#Region "Interface properties"
    Private _isEnabled As Boolean = True
    <Browsable(False)>
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Setting False before the control has a parent leaves the background until a parent
            ' is assigned; OnParentChanged then copies the parent's BackColor.
            If value = False Then
                If Parent IsNot Nothing Then BackColor = Parent.BackColor
            Else
                ' Re-enabling always sets white rather than restoring whatever BackColor the box
                ' had before it was disabled.
                BackColor = Color.White
            End If
            ' Requests a repaint so the color change shows at once.
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Running the base handler first keeps the normal ParentChanged event. The disabled look is
    ''' then reapplied, for example when the box is moved into a panel with a different BackColor.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        MyBase.OnParentChanged(e)
        If Not _isEnabled AndAlso Parent IsNot Nothing Then BackColor = Parent.BackColor
    End Sub
    Private _isVisible As Boolean = True
    <Browsable(False)>
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            Invalidate()
        End Set
    End Property
    Private _tooltip As String = String.Empty
    <Browsable(True)>
    <Category("Custom")>
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            ' The text is only stored, followed by a repaint. Nothing in this class attaches it to
            ' a ToolTip component.
            _tooltip = value
            Invalidate()
        End Set
    End Property
#End Region


End Class

End Namespace
