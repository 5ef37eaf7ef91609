' Adds designer metadata to a radio button for host code to read: a bound field name, security
' text, bindable and removable flags, a tooltip, and enabled/visible flags that only recolour or
' repaint. ACTPropertyName names Checked as the property to bind, and ACTFieldType reports Number.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Global
Imports System.ComponentModel
Imports System.Drawing.Design
Imports Act.Framework.Connection
Imports System.Windows.Forms
Imports System.Windows.Forms.Design


Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.RadioButton))> _
Public Class RadioButtonGallanex
    Inherits System.Windows.Forms.RadioButton

#Region "Properties"

    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty 'Temp
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As FieldDataType
    Private _ACTSecurity As String = String.Empty

    <Browsable(False)> _
     Public ReadOnly Property ACTFieldType() As FieldDataType
        Get
            ' Fixed at Number whatever the _ACTFieldType field holds, unlike the text-based
            ' controls, which report Text.
            Return FieldDataType.Number
        End Get
    End Property

    <DefaultValue(True), _
      Browsable(False), _
      Category("ACT!"), _
      TypeConverter(GetType(DesignerTypeConverter)), _
      Description("Can the end-user remove this control from the form.")> _
    Public Property ACTisRemovable() As String
        Get
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            ' Exposes the Boolean flag as a string for the designer's type converter; CBool throws
            ' InvalidCastException for text it cannot read as a Boolean.
            _ACTisRemovable = CBool(value)
        End Set
    End Property

    <Browsable(True), Category("ACT!"), _
      TypeConverter(GetType(ACTCustomTableFieldList)), _
      Description("Set the ACT! field ")> _
   Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            ' Stores the field name chosen in the designer as given; nothing here validates it.
            _ACTField = Value
        End Set
    End Property

    <Browsable(True), Category("ACT!"), _
   Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor)), _
     Description("The users and/or teams which have privileges to this feild")> _
   Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            ' Edited in the designer through a custom form editor and kept as plain text.
            _ACTSecurity = Value
        End Set
    End Property

    <Browsable(False), _
     Description("Is this Bindable ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            ' Directs binding host code to the checked state rather than to Text.
            Return "Checked"
        End Get
    End Property

    <Browsable(False)> _
     Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Records the flag and recolours the background; the control's own Enabled property is
            ' not changed.
            _isEnabled = value
            If value = False Then
                ' Uses the Parent's background, or the inherited default when there is no Parent yet.
                ' Setting it to True always forces a white background.
                If Parent Is Nothing Then ResetBackColor() Else BackColor = Parent.BackColor
            Else
                BackColor = Color.White
            End If
            Invalidate()
        End Set
    End Property

    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Only records the flag and repaints; the Visible property stays as it is.
            _isVisible = value
            Invalidate()
        End Set
    End Property


    <Browsable(True), Category("Custom")> _
       Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal Value As String)
            ' Stores the text and repaints the control.
            _tooltip = Value
            Invalidate()
        End Set
    End Property

#End Region

#Region "Methods"

    Private Sub Me_Changed() Handles Me.CheckedChanged
        Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#End Region

End Class
End Namespace
