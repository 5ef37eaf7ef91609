' Hosts a Windows Forms WebBrowser inside a Panel and adds designer-facing properties that a
' property grid and other code read. The constructor creates the browser once and docks it to fill
' the panel, so the browser always takes the panel's size. The ACT! properties only store values
' in private fields, and their attributes decide how the property grid lists, converts or edits
' them. isEnabled, isVisible and Tooltip store a flag and request a repaint, and isEnabled also
' swaps the panel's back colour. No property is forwarded to the inner browser.
Imports Gallanex.Common.Classes._ComponentEditors
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls

Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(WebBrowser))> _
Public Class WebBrowserGallanex 'this wraps the original windows control. 
    Inherits Windows.Forms.Panel


#Region "PropertyFields"
    ''' <summary>
    ''' Backing store for the properties below; within this class only their own property methods
    ''' read or write them.
    ''' </summary>
    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

#End Region
#Region "Property Methods"
    ''' <summary>
    ''' Exposed as String but stored as Boolean, so the getter returns the flag as text and the
    ''' setter converts text such as "True" back, throwing on text that does not convert.
    ''' </summary>
    <System.ComponentModel.Category("ACT!")> _
         <TypeConverterAttribute(GetType(DesignerTypeConverter))> _
         <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
         <System.ComponentModel.Browsable(False)> _
         <System.ComponentModel.DefaultValue(True)> _
    Public Property ACTisRemovable() As String
        Get
            Return Me._ACTisRemovable
        End Get
        Set(Value As String)
            Me._ACTisRemovable = Value
        End Set
    End Property

    ''' <summary>
    ''' The type converter only shapes the property grid's choices; the setter itself takes any
    ''' string unchecked.
    ''' </summary>
    <System.ComponentModel.Category("ACT!")> _
       <System.ComponentModel.TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
       <System.ComponentModel.Description("Set the ACT! field ")> _
       <System.ComponentModel.Browsable(True)>
    Public Property ACTField() As String
        Get
            Return Me._ACTField
        End Get
        Set(value As String)
            Me._ACTField = value
        End Set
    End Property

    ''' <summary>
    ''' Edited in the property grid through a custom UI type editor, but kept here as plain text.
    ''' </summary>
    <System.ComponentModel.Category("ACT!")> _
     <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    <System.ComponentModel.Editor(GetType(myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(Value As String)
            Me._ACTSecurity = Value
        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
      <System.ComponentModel.Description("Is this Bindable ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return Me._ACTBindable
        End Get
        Set(value As Boolean)
            Me._ACTBindable = value
        End Set
    End Property
    ''' <summary>
    ''' Always returns the string "Text"; with no declared type, callers receive it as an Object.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
     Public ReadOnly Property ACTPropertyName()
        Get
            Return "Text"
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return Me._isEnabled
        End Get
        Set(value As Boolean)
            Me._isEnabled = value
            ' With a parent, its colour is copied once, so later changes to it are not followed;
            ' without one, the colour follows the parent once one is set. Enabled itself is never
            ' changed.
            If value = False AndAlso Me.Parent Is Nothing Then
                Me.ResetBackColor()
            ElseIf value = False Then
                Me.BackColor = Me.Parent.BackColor 'only way to do this
            Else
                ' Enabled shows white whatever the parent's colour is.
                Me.BackColor = Color.White
            End If
            ' Repaints so the new colour appears at once.
            Me.Invalidate()
        End Set
    End Property


    <System.ComponentModel.Browsable(False)>
    Public Property isVisible() As Boolean
        Get
            Return Me._isVisible
        End Get
        Set(value As Boolean)
            Me._isVisible = value
            ' Only the flag changes; Visible is not touched, so the panel stays shown.
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Category("Custom")>
    <System.ComponentModel.Browsable(True)>
    Public Property Tooltip() As String
        Get
            Return Me._tooltip
        End Get
        Set(value As String)
            Me._tooltip = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Docking to Fill makes the browser resize with the panel, so resizing the panel is how the
    ''' browser is sized.
    ''' </summary>
    Public Sub New()
        Dim WB As New Windows.Forms.WebBrowser
        Me.Controls.Add(WB)
        WB.Dock = DockStyle.Fill
    End Sub

#End Region

#Region "Event Handlers"
    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

End Class
End Namespace
