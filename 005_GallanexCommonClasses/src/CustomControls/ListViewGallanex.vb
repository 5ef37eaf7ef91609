' A ListView that carries ACT! designer metadata for binding, with its selection as the bound
' value. ACTFieldType always reports Text and ACTPropertyName points a binder at SelectedItems;
' the remaining properties store what the designer or host sets. isEnabled, isVisible and Tooltip
' keep their own flags and repaint, leaving the inherited Enabled and Visible alone, and isEnabled
' copes with a control that has no parent yet.
Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Act.Framework
Imports System.Drawing
Imports System.IO.Path

Imports Gallanex.Common

Namespace CustomControls

<ToolboxBitmap(GetType(ListView))> Public Class ListViewGallanex
    Inherits ListView

#Region " Declarations "


#End Region


#Region " Constructor "

    Public Sub New()

        MyBase.New()

    End Sub

#End Region


#Region " ACT! Variables "

    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Dim _isEnabled As Boolean = True
    Dim _isVisible As Boolean = True
    Dim _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _ACTSecurity As String = String.Empty

#End Region

#Region " ACT! Properties "


    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Reports Text whatever the control's state, so a binder sees a text field even though
            ' the bound member is a collection.
            Return Act.Framework.Database.FieldDataType.Text
        End Get
    End Property

    ''' <summary>
    ''' Exposed as String for the designer's type converter but stored as Boolean: the getter yields
    ''' "True" or "False", and the setter parses through CBool, which throws InvalidCastException on
    ''' text it cannot read as a boolean or number.
    ''' </summary>
    <DefaultValue(True)> _
    <Browsable(False)> _
    <Description("Can the end-user remove this control from the form.")> _
    <TypeConverter(GetType(DesignerTypeConverter))> _
    <Category("ACT!")> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal Value As String)
            _ACTisRemovable = CBool(Value)
        End Set
    End Property

    ''' <summary>
    ''' Holds the field name picked through ACTCustomTableFieldList, stored as given with no check
    ''' that the field exists.
    ''' </summary>
    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("Set the ACT! field ")> _
    <TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property

    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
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

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName()
        Get
            ' A binder reads this member by name; SelectedItems is a read-only collection of the
            ' chosen items, not a single value.
            Return "SelectedItems"
        End Get
    End Property

    ''' <summary>
    ''' Turning this off copies the Parent's BackColor, or the inherited default when there is no
    ''' Parent yet. Turning it on always forces white.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If Not value Then
                If Parent Is Nothing Then ResetBackColor() Else BackColor = Parent.BackColor
            Else
                BackColor = Color.White
            End If
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Only records the flag and repaints; the inherited Visible property is not changed.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value

            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The text is only stored and the control repainted; nothing in this class displays it.
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Invalidate()
        End Set
    End Property


#End Region

#Region " Event Handlers "


    Private Sub Me_Changed() Handles Me.SelectedIndexChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#End Region


End Class

End Namespace
