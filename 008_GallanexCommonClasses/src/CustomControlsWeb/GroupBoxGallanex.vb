' Extends the Windows Forms GroupBox with a tooltip string that triggers a repaint, an
' ACTFieldType that always reports Memo, and a removable flag exposed to the designer as a string.
Option Explicit On

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.Windows.Forms
Imports System.Drawing
Imports Act.Framework.Database
Imports System.ComponentModel
Namespace CustomControlsWeb
<ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))> _
Public Class GroupBoxGallanex
    Inherits System.Windows.Forms.GroupBox

    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As FieldDataType
    Private _tooltip As String = String.Empty

    <Browsable(True), System.ComponentModel.Category("ACT!")> Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            ' Invalidate marks the control for repainting after each change.
            MyBase.Invalidate()
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As FieldDataType

        Get
            ' Returns Memo on every call; _ACTFieldType is not read.
            Return FieldDataType.Memo
        End Get
    End Property

    <Browsable(False), _
     TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter)), _
     System.ComponentModel.DefaultValue(True), _
     System.ComponentModel.Category("ACT!"), _
      System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    Public Property ACTisRemovable() As String
        Get
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            ' CBool turns "True" or "False" back into the stored Boolean and throws
            ' InvalidCastException on other text.
            _ACTisRemovable = CBool(value)

        End Set
    End Property
End Class
End Namespace
