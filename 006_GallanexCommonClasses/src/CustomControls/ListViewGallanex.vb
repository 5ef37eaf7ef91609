' A ListView that carries the same ACT! designer metadata as the other custom controls: field
' name, security string, bindable flag and a tooltip string. It differs in reporting SelectedItems
' as the member holding its bound value. isEnabled and isVisible store their own flags and repaint
' without changing the base Enabled or Visible.
Imports System.ComponentModel
Imports System.Drawing.Design
Namespace CustomControls
<ToolboxBitmap(GetType(System.Windows.Forms.ListView))> _
Public Class ListViewGallanex
    Inherits System.Windows.Forms.ListView

    Private _ACTField As String = String.Empty 'Store the original ACT! feild here - so we can find it via designer
    Private _ACTBindable As Boolean = True
    ''' <summary>
    ''' Independent of the base Enabled. Only the isEnabled setter changes it, and that setter also
    ''' recolors the control.
    ''' </summary>
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As ACT.Framework.Database.FieldDataType
    Private _ACTSecurity As String = String.Empty 'Store the original ACT! feild here - so we can find it via designer

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As ACT.Framework.Database.FieldDataType
        Get
            ' The _ACTFieldType field is not read here: the value is always the enum member whose
            ' underlying number is 1.
            Return CType(1, ACT.Framework.Database.FieldDataType)
        End Get
    End Property

    <System.ComponentModel.Category("ACT!"), _
    System.ComponentModel.Browsable(True), _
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

    ''' <summary>
    ''' Unlike ACTField and ACTSecurity, this has no ACT! category and stays hidden from the
    ''' property grid.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Description("Is this Bindable ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            ' Binding code is pointed at the selection collection rather than Text, since a list
            ' view's value is its chosen items.
            Return "SelectedItems"  'Return the member property be displayed
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            If Not value Then
                ' When disabled, the back color matches the parent's, and when enabled it is
                ' forced to white, whatever it was before.
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            ' Only records the flag and repaints. Whether the list is shown still follows the base
            ' Visible.
            Invalidate() 'Cause if this Construct is called from the designer, it has to be updated dynamically.
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            ' The tooltip text is just stored. The repaint updates the control when the value is
            ' set in the designer.
            Me.Invalidate() 'Why do I do this???? Cause if this Construct is called from the designer, it has to be updated dynamically.
        End Set
    End Property

    Private Sub Me_Changed() Handles Me.SelectedIndexChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try

    End Sub


End Class
End Namespace
