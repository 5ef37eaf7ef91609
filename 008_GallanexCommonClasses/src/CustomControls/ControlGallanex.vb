' Extends the base Windows Forms control with ACT! field, security, bindability and removability
' settings for the designer, which the class stores but does not act on. Its isEnabled, isVisible
' and Tooltip properties change only appearance or stored state. isEnabled swaps the back colour
' between white and the parent's colour. The other two just repaint.
Imports Act.Framework
Imports Act.Framework.CustomEntities

Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.Control))> _
Public Class ControlGallanex : Inherits System.Windows.Forms.Control

#Region "ACT!"

    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
#End Region
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty

    Private _ACTisRemovable As Boolean = True

    Private _ACTFieldType As ACT.Framework.Database.FieldDataType
    Private _ACTSecurity As String = String.Empty
    Public Sub New()

    End Sub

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
    <System.ComponentModel.Category("ACT!"), System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter)), System.ComponentModel.Description("Can the end-user remove this control from the form."), System.ComponentModel.Browsable(False), System.ComponentModel.DefaultValue(True)> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal Value As String)
            _ACTisRemovable = Value
        End Set
    End Property


    <System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList)), System.ComponentModel.Category("ACT!"), System.ComponentModel.Description("Set the ACT! field "), System.ComponentModel.Browsable(True)> _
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

    <System.ComponentModel.Browsable(False), System.ComponentModel.Description("Is this Bindable ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property
    ''' <summary>
    ''' Names Text, the base control's text, as the bound property.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "Text"
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Only the look changes: a disabled control takes its parent's back colour (the
            ' inherited default before it has a Parent), and Enabled is untouched.
            If value = False Then
                If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
                ' Re-enabling always sets white, whatever colour the control had before it was
                ' disabled.
                Me.BackColor = Color.White
            End If

            Me.Invalidate()
        End Set

    End Property


    ''' <summary>
    ''' Flag and repaint only; Visible is unchanged.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
  Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            Me.Invalidate()

        End Set
    End Property

    ''' <summary>
    ''' Stored and repainted; this class wires up no tooltip display.
    ''' </summary>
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

End Class
End Namespace
