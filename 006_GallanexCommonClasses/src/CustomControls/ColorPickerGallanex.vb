' Extends the Janus colour picker with design-time binding metadata for an ACT! field. The
' metadata is a field name, a security string and a tooltip, and each is kept in a private backing
' field that defaults to an empty string. The field type is fixed rather than stored. No member
' reads the chosen colour or connects the metadata to it, so the values are only kept for whatever
' code reads them from outside.
Imports System.Drawing.Design
Imports Janus.Windows.EditControls
Imports System.ComponentModel
Imports Act.Framework.Database
Imports System.Windows.Forms.Design
Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(UIColorButton))> _
Public Class ColorPickerGallanex
    Inherits UIColorPicker

    Public Sub New()
        MyBase.New()
    End Sub
#Region " Binding Properties "

    <Browsable(False)>
    Public ReadOnly Property ACTFieldType() As FieldDataType
        Get
            ' Returns Decimal every time, whatever ACTField holds; the _ACTFieldType field is not
            ' consulted.
            Return FieldDataType.Decimal
        End Get
    End Property

    ''' <summary>
    ''' The TypeConverter attribute makes the property grid hand this value to the named converter
    ''' for display and editing, while the stored value stays a plain string.
    ''' </summary>
    <Browsable(True), Category("ACT!"), Description("Set the ACT! field "), TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property


    ''' <summary>
    ''' The Editor attribute makes the property grid open the named UITypeEditor to edit this string
    ''' instead of a plain text cell.
    ''' </summary>
    <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property

#End Region 'Binding Properties

#Region " Control Properties "

    <Browsable(True)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return Me._tooltip
        End Get
        Set(ByVal value As String)
            Me._tooltip = value
            ' Only stores the text and queues a repaint; nothing here attaches the text to a
            ' ToolTip component.
            Me.Invalidate()
        End Set
    End Property

#End Region 'Control Properties

#Region " Code "
    ''' <summary>
    ''' Despite its name this runs on the base control's Click event; the Try block is empty, so a
    ''' click does nothing extra here.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region 'Code

    ''' <summary>
    ''' Starts as an empty string so the getter never returns Nothing unless Nothing is assigned.
    ''' </summary>
    Private _ACTField As String = String.Empty
    Private _ACTisRemovable As Boolean = True

    Private _ACTFieldType As FieldDataType
    Private _tooltip As String = String.Empty
    Private _ACTSecurity As String = String.Empty

End Class

End Namespace
