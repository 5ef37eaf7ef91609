Imports System.ComponentModel
Imports System.Drawing.Design

Namespace CustomControls
''' <summary>
''' Caption label for a field. It has only a constructor that takes the text, so it is created from
''' code with its caption rather than from the toolbox.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class LabelFieldGallanex
    Inherits System.Windows.Forms.Label

    Public Event IsDirtyChanged As EventHandler

    Private _ACTField As String = String.Empty 'Store the original ACT! feild here - so we can find it via designer
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _tooltip As String = String.Empty
    Private _ACTSecurity As String = String.Empty 'Store the original ACT! feild here - so we can find it via designer

    Public Sub New(text As String)
        ' Unlike LabelGallanex, BackColor and TabStop keep the Label defaults.
        Me.Text = text
        ' Right alignment keeps the end of the caption on the label's right edge whatever its
        ' length.
        Me.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    End Sub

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
    ''' Hidden from the property grid, so the field name is set from code.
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
