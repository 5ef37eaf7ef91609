' A Windows Forms label that carries designer-visible properties for binding to a database field:
' a field name, a removability flag, a security string and tooltip text. Each property only stores
' its value, and only the tooltip setter also triggers a repaint. The field type is fixed at
' Varchar. The constructor needs the initial text and starts the label right-aligned.
Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class LabelFieldGallanex
    Inherits System.Windows.Forms.Label


    Public Event IsDirtyChanged As EventHandler
    Private _ACTField As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType

    Private _tooltip As String = String.Empty
    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            ' Requests a redraw so the control repaints after the tooltip text changes.
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Returns Varchar whatever is stored in _ACTFieldType.
            Return Act.Framework.Database.FieldDataType.Varchar
        End Get
    End Property

    <System.ComponentModel.TypeConverterAttribute(GetType(DesignerTypeConverter))> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            ' The Boolean field sits behind a String property, so assigning converts the text:
            ' "True" or "False" or a number works, other text raises InvalidCastException. The
            ' getter returns "True" or "False".
            _ACTisRemovable = value
        End Set
    End Property


    <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Browsable(False)> _
      <System.ComponentModel.Description("Set the ACT! field ")> _
    <System.ComponentModel.TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
    Public Overloads Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            ' Stores the name as given, with no check that the field exists and no repaint.
            _ACTField = value

        End Set
    End Property

    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' Property-grid editing of this string goes through the custom UITypeEditor named here.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("ACT!")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    Public Sub New(ByVal text As String)
      
        MyBase.New()
        Me.Text = text
        ' Right alignment is only the starting value; TextAlign can be changed after construction.
        Me.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    End Sub


End Class
End Namespace
