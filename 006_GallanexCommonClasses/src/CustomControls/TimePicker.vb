' Defines date and time picker controls built on DateTimePickerGallanex, plus a MonthCalendar
' subclass that carries field-binding metadata for the designer. The picker subclasses differ only
' in toolbox image and a few initial settings. The calendar keeps its own enabled, visible and
' tooltip flags, and each setter repaints the control.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Drawing
Imports Act.Shared.ComponentModel
Imports Act.Framework
Imports Gallanex.UI.CustomControls

Namespace CustomControls
''' <summary>
''' Sets the name and an 89 by 20 size inside a suspended layout, then applies a fixed single border
''' after layout resumes.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(Janus.Windows.CalendarCombo.CalendarCombo))> _
Public Class CalendarComboGallanex
    Inherits DateTimePickerGallanex

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'CalendarComboGallanex
        '
        Me.Name = "CalendarComboGallanex"
        Me.Size = New System.Drawing.Size(89, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()
        BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    End Sub


End Class
''' <summary>
''' Turns on ShowTime and ShowOnlyTime together, configuring the inherited picker for time-only
''' entry.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(Windows.Forms.ComboBox))> _
Public Class TimePicker
    Inherits DateTimePickerGallanex
    Private Sub InitializeComponent()
        ShowOnlyTime = True
        ShowTime = True
    End Sub
End Class

''' <summary>
''' Adds nothing to the base picker except its toolbox image.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(Janus.Windows.CalendarCombo.CalendarCombo))> _
Public Class CalendarCombo
    Inherits DateTimePickerGallanex
End Class
''' <summary>
''' Stores binding metadata as plain strings and flags, with no validation. The enabled, visible and
''' tooltip state is tracked separately from the inherited Enabled and Visible properties.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.MonthCalendar))> _
Public Class CalendarMonthGallanex
    Inherits MonthCalendar

    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True

    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    <Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Returns the fixed CalendarCombo field type for every instance.
            Return Act.Framework.Database.FieldDataType.CalendarCombo
        End Get
    End Property
    ''' <summary>
    ''' The designer offers choices through ACTCustomTableFieldList, but the setter accepts any
    ''' string, including Nothing.
    ''' </summary>
    <Category("Custom"), Browsable(True), Description("Set the ACT! field "), TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' Edited in the property grid through the custom UITypeEditor and kept as one string.
    ''' </summary>
    <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    Private _EntityName As String = String.Empty
    <System.ComponentModel.Browsable(True)> _
    <Category("ACT!")> _
    <TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property


    <Browsable(False), Description("Is this Bindable ")> _
    Public Property ACTBindable() As Boolean
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
        Get
            Return _ACTBindable
        End Get
    End Property

    ''' <summary>
    ''' Always returns the name of the inherited SelectionStart property, typed as Object.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            Return "SelectionStart"
        End Get
    End Property

    ''' <summary>
    ''' Only records a flag and recolours; the inherited Enabled property is untouched. For example,
    ''' setting False inside a grey panel turns the background grey, and setting True makes it
    ''' white.
    ''' </summary>
    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If value = False Then
                ' A disabled calendar takes its container's background colour, when it has a
                ' container.
                If Me.Parent IsNot Nothing Then Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Repaints but does not change the inherited Visible property.
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property

    <Browsable(True)> _
    <Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

    Dim imgNotEnabled As System.Drawing.Bitmap = Nothing

    Dim imgNotVisible As System.Drawing.Bitmap = Nothing

End Class
End Namespace
