' Adds ACT! metadata to a standard label: a field name, a security string and a removable flag,
' which the class stores for the designer but does not act on. Text holds the real caption;
' LabelText writes through to it and copies it back on each read. The label starts with a
' transparent back colour.
Imports Act.Framework
Imports Act.Framework.CustomEntities

Namespace CustomControls
''' <summary>
''' Label with ACT! field, access and removability settings. LabelText follows Text.
''' </summary>
<ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
Public Class LabelGallanex : Inherits System.Windows.Forms.Label
    Public Event IsDirtyChanged As EventHandler

    Private _ACTField As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As ACT.Framework.Database.FieldDataType
    Private _tooltip As String = String.Empty
    ''' <summary>
    ''' Cached caption, in step with Text only as of the last read or write through LabelText.
    ''' </summary>
    Private _label As String = String.Empty
    Private _ACTSecurity As String = String.Empty

    <System.ComponentModel.Browsable(True), System.ComponentModel.Category("Custom")> _
   Public Property LabelText() As String
        Get
            ' Each read copies the current Text when it differs, so Text changes are reflected here.
            If (_label <> Me.Text) Then _label = Me.Text
            Return _label
        End Get
        Set(ByVal value As String)
            ' Writing updates both the cache and Text, so the getter's comparison then finds them
            ' equal.
            _label = value
            Me.Text = value
        End Set
    End Property


    <System.ComponentModel.Browsable(True), System.ComponentModel.Category("Custom")> _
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
    ''' Returns the same fixed value whatever is stored in _ACTFieldType, which this class never
    ''' reads.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
          Public ReadOnly Property ACTFieldType() As ACT.Framework.Database.FieldDataType
        Get
            Return CType(1, ACT.Framework.Database.FieldDataType)
        End Get

    End Property

    ''' <summary>
    ''' A string view of a Boolean field: reads give "True" or "False", and writes are converted by
    ''' VB's string-to-Boolean rules.
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter)), System.ComponentModel.Category("ACT!"), System.ComponentModel.Description("Can the end-user remove this control from the form."), System.ComponentModel.Browsable(False), System.ComponentModel.DefaultValue(True)> _
Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal Value As String)
            _ACTisRemovable = Value
        End Set
    End Property


    ''' <summary>
    ''' Hidden from the property grid, but still settable in code.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList)), System.ComponentModel.Category("ACT!"), System.ComponentModel.Description("Set the ACT! field ")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property

    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), System.ComponentModel.Browsable(True), System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), System.ComponentModel.Category("ACT!")> _
Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property

    Public Sub New()
        ' Transparent, so the parent's background shows behind the text.
        Me.BackColor = Color.Transparent

    End Sub

End Class
End Namespace
