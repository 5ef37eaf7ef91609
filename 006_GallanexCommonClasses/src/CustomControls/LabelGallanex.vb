Imports System.ComponentModel
Imports System.Drawing.Design

Namespace CustomControls
''' <summary>
''' Designer label that carries a bound field name, a user/team access string and a tooltip. It
''' starts transparent and out of the tab order so it sits over the form background without taking
''' focus.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class LabelGallanex
    Inherits System.Windows.Forms.Label

    Public Event IsDirtyChanged As EventHandler

    Private _ACTField As String = String.Empty 'Store the original ACT! feild here - so we can find it via designer
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _tooltip As String = String.Empty
    Private _label As String = String.Empty
    Private _ACTSecurity As String = String.Empty 'Store the original ACT! feild here - so we can find it via designer

    Public Sub New()
        Me.BackColor = Color.Transparent
        Me.TabStop = False
        TabIndex = 0
    End Sub

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("Custom")> _
    Public Property LabelText() As String
        Get
            ' The cached caption follows the base Text, so changes made through Text are seen here.
            If _label <> MyBase.Text Then
                _label = MyBase.Text
            End If
            Return _label
        End Get
        Set(value As String)
            ' Keeps the cached caption and the base Text in step.
            _label = value
            MyBase.Text = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate() 'Why do I do this???? Cause if this Construct is called from the designer, it has to be updated dynamically.
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As ACT.Framework.Database.FieldDataType
        Get
            ' Fixed value. It does not change with ACTField.
            Return CType(1, ACT.Framework.Database.FieldDataType)
        End Get
    End Property

    ''' <summary>
    ''' Hidden from the property grid here, so the field name is set from code.
    ''' </summary>
    <System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.Browsable(False), _
    Description("Set the ACT! field "), _
    TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    ''' <summary>
    ''' The user and team list is held as one string and edited through the custom form editor.
    ''' </summary>
    <System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.Browsable(True), _
    Description("The users and/or teams which have privileges to this feild"), _
    System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
End Class
End Namespace
