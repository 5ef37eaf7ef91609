' Extends ProgressBar with two designer properties that the other custom controls also carry. One
' is a tooltip string whose setter requests a repaint. The other is ACTisRemovable, which records
' whether an end user may remove the control from a form.
Option Explicit On
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports Act.Framework.Extensions
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities

Namespace CustomControls
<ToolboxBitmapAttribute(GetType(ProgressBar))> _
Public Class ProgressBarGallanex
    Inherits ProgressBar

    Private _ACTisRemovable As Boolean = True
    Private _tooltip As String = String.Empty
    <Browsable(True), _
    Category("Custom")> _
    Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Boolean field exposed as a String. VB converts "True" and "False" implicitly, and any other
    ''' text throws InvalidCastException when set.
    ''' </summary>
    <Browsable(False), _
        Category("ACT!"), _
        DefaultValue(True), _
        Description("Can the end-user remove this control from the form."), _
        TypeConverter(GetType(DesignerTypeConverter))> _
        Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
End Class
End Namespace
