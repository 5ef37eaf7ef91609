' Extends RadioButton so it can be tied to an ACT! field. ACTField holds the field name,
' ACTPropertyName names Checked as the property that holds the value, and ACTFieldType reports a
' Bit field. The other properties store designer settings for security, bindability, removability,
' a tooltip and a visual enabled or visible state. The setters that affect appearance call
' Invalidate.
Option Explicit On
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports Act.Framework.Extensions
Imports Act.Framework
imports Act.Framework.Database
Imports Act.Framework.CustomEntities


Namespace CustomControls
<ToolboxBitmapAttribute(GetType(RadioButton))> _
Public Class RadioButtonGallanex
    Inherits RadioButton

    ''' <summary>
    ''' ACTFieldType ignores this field and always returns Bit, which matches the true or false
    ''' value of Checked.
    ''' </summary>
    Private _ACTFieldType As FieldDataType
    <Browsable(False)> _
    ReadOnly Property ACTFieldType() As FieldDataType
        Get
            Return FieldDataType.Bit
        End Get
    End Property

    Private _ACTField As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    ''' <summary>
    ''' Stored as a Boolean but read and written as a String. "True" and "False" convert implicitly,
    ''' and any other text throws InvalidCastException.
    ''' </summary>
    <Browsable(False), _
        Category("ACT!"), _
        DefaultValue(True), _
        Description("Can the end-user remove this control from the form."), _
        TypeConverter(GetType(DesignerTypeConverter))> _
        Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    ''' <summary>
    ''' Holds only the chosen field name; the designer lists the choices through
    ''' ACTCustomTableFieldList.
    ''' </summary>
    <Browsable(True), _
     Category("ACT!"), _
     Description("Set the ACT! field "), _
     TypeConverter(GetType(ACTCustomTableFieldList))> _
    Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property
    Private _ACTBindable As Boolean = True
    Private _ACTSecurity As String = String.Empty
    <Browsable(True), _
         Category("ACT!"), _
         Description("The users and/or teams which have privileges to this feild"), _
         Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
         Public Property ACTSecurity As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
    <Browsable(False), _
    Description("Is this Bindable ")> _
        Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    ''' <summary>
    ''' Names Checked, whose true or false state matches the Bit type reported above.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "Checked"
        End Get
    End Property


    Private _isEnabled As Boolean = True
    ''' <summary>
    ''' Changes only colours, not Enabled. False copies Parent.BackColor, which throws if the
    ''' control has no parent, and true sets white before repainting.
    ''' </summary>
    <Browsable(False)> _
    Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If Not value Then
                ' use the background color of the parent
                Me.BackColor = Me.Parent.BackColor
            Else
                ' restore the white background
                Me.BackColor = System.Drawing.Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    Private _isVisible As Boolean = True
    ''' <summary>
    ''' Records the flag and repaints, leaving Visible itself unchanged.
    ''' </summary>
    <Browsable(False)> _
    Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property
    Private _tooltip As String = String.Empty
    ''' <summary>
    ''' Setting this stores the text and requests a repaint.
    ''' </summary>
    <Browsable(True), _
    Category("Custom")> _
    Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

    Private Sub Me_Changed() Handles Me.CheckedChanged
        Try


        Catch ex As Exception
            Throw ex
        End Try

    End Sub
End Class
End Namespace
