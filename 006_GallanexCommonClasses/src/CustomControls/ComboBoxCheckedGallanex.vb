' Standard WinForms ComboBox that carries ACT! binding metadata: a field name, a security string
' and a bindable flag. It reports a fixed WideString field type and the property name "Values" to
' whatever code reads these members. Enabled and visible states are simulated in software.
' isEnabled recolours the box and OnParentChanged repeats that recolouring when the control is
' attached to a container later, while the real Enabled and Visible properties are left untouched.
Imports System.Drawing.Design
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports System.Windows.Forms.Design
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Classes.CustomControls
Imports System.Windows.Forms

Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(ComboBox))> _
Public Class ComboBoxCheckedGallanex
    Inherits ComboBox

#Region " Binding Properties "

    <Browsable(False)>
    Public ReadOnly Property ACTFieldType() As FieldDataType
        Get
            ' Always WideString, independent of ACTField; _ACTFieldType is not read.
            Return FieldDataType.WideString
        End Get
    End Property

    <Browsable(True), Category("ACT!"), Description("Set the ACT! field "), TypeConverter(GetType(ACTCustomTableFieldList))>
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property

    <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid but still settable from code; it starts True.
    ''' </summary>
    <Browsable(False), Description("Is this Bindable ")>
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property


    <Browsable(False)>
    Public ReadOnly Property ACTPropertyName As Object
        Get
            ' A fixed name handed to callers, always "Values", regardless of which field is
            ' chosen.
            Return "Values"
        End Get
    End Property

    ''' <summary>
    ''' Only the colour and repaint change, not Enabled. Setting False before a Parent is set takes
    ''' the parent's colour once it is (OnParentChanged), and setting True always restores White.
    ''' </summary>
    <Browsable(False)>
    Public Property isEnabled() As Boolean
        Get
            Return Me._isEnabled
        End Get
        Set(ByVal value As Boolean)
            Me._isEnabled = value
            If Not value Then
                ' With no parent yet the colour is left as it is here, and OnParentChanged applies
                ' it later.
                If Me.Parent IsNot Nothing Then Me.BackColor = Me.Parent.BackColor
            Else
                ' Any True assignment forces White, so a custom BackColor set earlier is
                ' overwritten.
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property
    Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
        ' The base call comes first, so ParentChanged subscribers run before the colour is copied.
        MyBase.OnParentChanged(e)
        ' Runs on every re-parenting, not just the first, so a disabled box moved to another
        ' container takes that container's colour.
        If Not Me._isEnabled AndAlso Me.Parent IsNot Nothing Then Me.BackColor = Me.Parent.BackColor
    End Sub

    <Browsable(False)>
    Public Property isVisible() As Boolean
        Get
            Return Me._isVisible
        End Get
        Set(ByVal value As Boolean)
            Me._isVisible = value
            ' Stores the flag and repaints only; the real Visible property is not changed.
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True)>
    <System.ComponentModel.Category("Custom")>
    Public Property Tooltip() As String
        Get
            Return Me._tooltip
        End Get
        Set(ByVal value As String)
            Me._tooltip = value
            ' Stores the text and repaints; no ToolTip is wired up in this class.
            Me.Invalidate()
        End Set
    End Property

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Handles TextChanged with an empty Try block, so text changes cause no extra work here.
    ''' </summary>
    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Every string field starts as an empty string so its getter never returns Nothing by default.
    ''' </summary>
    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As FieldDataType
    Private _ACTSecurity As String = String.Empty

#End Region 'Binding Properties

End Class

End Namespace
