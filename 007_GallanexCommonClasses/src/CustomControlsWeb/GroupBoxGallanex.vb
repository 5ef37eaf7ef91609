' A Windows Forms group box that carries the ACT! settings shared with the other controls: a
' tooltip text, a fixed String field type and a removable flag exposed as text.
Imports System.ComponentModel

Namespace CustomControlsWeb
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))> _
 Public Class GroupBoxGallanex
    Inherits System.Windows.Forms.GroupBox


#Region " Properties "
    Private _ACTisRemovable As Boolean = True

    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _tooltip As String = String.Empty
#End Region

    Public Sub New()
        MyBase.New()

    End Sub
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Browsable(True)> _
   Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            ' Requests a repaint after each change of the tooltip text.
            Me.Invalidate()
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Every instance reports String, whatever it contains.
            Return Act.Framework.Database.FieldDataType.String
        End Get
    End Property

    <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    <System.ComponentModel.TypeConverter(GetType(CustomControls.DesignerTypeConverter))> _
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Category("ACT!")> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            ' Text is converted to Boolean, and reads give "True" or "False". Text that is neither
            ' a Boolean word nor a number throws InvalidCastException.
            _ACTisRemovable = CType(value, Boolean)
        End Set
    End Property
End Class
End Namespace
