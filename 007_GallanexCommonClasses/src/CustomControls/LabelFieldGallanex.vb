' A Label that carries ACT! field metadata (field name, security, removable flag and tooltip) as
' designer properties alongside its caption. The only constructor takes the caption and
' right-aligns it. ACTFieldType always reports the same fixed enum value.
Imports Act.Framework.Database
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports System.Drawing.Design


Namespace CustomControls

''' <summary>
''' Description of LabelFieldGallanex.
''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(Label))> _
    Public Class LabelFieldGallanex
        Inherits Label

        Event IsDirtyChanged As EventHandler

        Private _ACTField As String = String.Empty
        Private _ACTisRemovable As Boolean = True
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _tooltip As String = String.Empty
        Private _ACTSecurity As String = String.Empty


        <Browsable(True)> _
        <Category("Custom")> _
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                ' The value is only stored and the label repainted; nothing in this class displays
                ' it.
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return CType(1, Act.Framework.Database.FieldDataType)
            End Get
        End Property

        <Category("ACT!"), Browsable(False), Description("Can the end-user remove this control from the form.")> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        <DefaultValue(True)> _
        Public Property ACTisRemovable() As String
            Get
                ' The Boolean field becomes "True" or "False" on get, and the setter converts text
                ' back, throwing InvalidCastException for strings VB cannot read as a Boolean.
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property

        ''' <summary>
        ''' Browsable(False) hides it from the property grid even though ACTCustomTableFieldList is
        ''' attached as its converter.
        ''' </summary>
        <Browsable(False)> _
        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        <Category("ACT!"), Description("Set the ACT! field ")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property


        ''' <summary>
        ''' No parameterless constructor is declared, so callers must supply the caption.
        ''' MiddleRight keeps the text against the label's right edge, vertically centred.
        ''' </summary>
        Public Sub New(ByVal text As String)
            Me.Text = text
            Me.TextAlign = ContentAlignment.MiddleRight
        End Sub

        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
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

    End Class

End Namespace
