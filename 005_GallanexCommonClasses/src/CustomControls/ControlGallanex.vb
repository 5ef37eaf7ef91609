' Base WinForms Control that carries ACT! binding metadata: a field alias, a security string,
' bindable and removable flags, a fixed field type and the bound property name "Text". The ACT!
' properties are plain stored values for the designer and binding code. The interface properties
' isEnabled, isVisible and Tooltip store state and request a repaint. isEnabled additionally
' switches the background between the parent's color and white.
Imports System.ComponentModel
Imports Act.Framework.Database
Imports System.Drawing.Design

Namespace CustomControls

    '''-------------------------------------------------------------------------------------------------
    ''' <summary>Control gallanex.</summary>
    ''' <remarks>2018-03-31.</remarks>
    '''-------------------------------------------------------------------------------------------------

    <ToolBoxBitmap(GetType(System.Windows.Forms.Control))>
    Public Class ControlGallanex : Inherits System.Windows.Forms.Control

        Private _ACTFieldType As FieldDataType

#Region "Act! Property "

        ''' <summary>
        ''' Exposed as String over a Boolean field. Values pass through VB's implicit conversion, so
        ''' non-Boolean text throws InvalidCastException.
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
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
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
        ''' Returns the FieldDataType value 1 for every instance. It is not read from any field.
        ''' </summary>
        <Browsable(False)>
        Public Readonly Property ACTFieldType As FieldDataType
            Get
                Return CType(1, FieldDataType)
            End Get
        End Property

        ''' <summary>
        ''' Name of the property that binding targets. For this control it is the inherited Text.
        ''' </summary>
        <BrowsableAttribute(False)>
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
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
                ' Setting False requires the control to already have a parent. With Parent still
                ' Nothing, reading Parent.BackColor throws NullReferenceException.
                If value = False Then
                    BackColor = Parent.BackColor
                Else
                    ' Re-enabling sets white rather than restoring the previous BackColor.
                    BackColor = Color.White
                End If
                ' Forces a repaint so the new background shows immediately.
                Invalidate()
            End Set
        End Property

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
                _tooltip = value
                Invalidate()
            End Set
        End Property


#End Region

    End Class
End Namespace
