' A color picker that carries ACT!-related designer properties: a tooltip, a field name chosen
' from a type-converter list, a security string edited through a custom UI type editor, and a
' removability flag. The properties only store values, and nothing in this class reads them back.
' Setting Tooltip also repaints the control. ACTFieldType reports a fixed field type instead of
' reading its backing field.
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports Gallanex.Common.Classes.CustomControls._ComponentEditors
Imports System.ComponentModel

Namespace CustomControls
<ToolboxBitmap(GetType(Janus.Windows.EditControls.UIColorButton))> _
Public Class ColorPickerGallanex
    Inherits Janus.Windows.EditControls.UIColorPicker

    Private _ACTField As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _tooltip As String = String.Empty
    Private _ACTSecurity As String = String.Empty

    <Category("Custom")> _
     <System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            ' Invalidate queues a repaint, so any drawing that depends on the tooltip picks up the
            ' new value.
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
     Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Returns the NullString constant on every call; _ACTFieldType is never consulted, so
            ' assigning that field would not change what designers or callers see.
            Return Act.Framework.Database.FieldDataType.NullString
        End Get
    End Property

    <Description("Can the end-user remove this control from the form.")> _
    <System.ComponentModel.Browsable(False)> _
    <DefaultValue(True)> _
   <Category("ACT!")> _
    <TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

    ''' <summary>
    ''' The type converter supplies the list the designer offers for this field; the setter stores
    ''' whatever string arrives without checking it against that list.
    ''' </summary>
    <Category("ACT!"), Description("Set the ACT! field "), TypeConverter(GetType(ACTCustomTableFieldList))> _
    <System.ComponentModel.Browsable(True)> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <Category("ACT!")> _
        <Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(myFormPropertyEditor), GetType(UITypeEditor))> _
    <System.ComponentModel.Browsable(True)> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property

    Public Sub New()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Try

        Catch ex As Exception
            Throw ex
        End Try


    End Sub
End Class
End Namespace
