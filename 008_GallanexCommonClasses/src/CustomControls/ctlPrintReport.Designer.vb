Imports System.ComponentModel


#Region " TAB PAGE EXTENTION "


Namespace CustomControls

<ToolboxBitmap(GetType(Windows.Forms.TabPage))> _
Public Class TabPageGallanex : Inherits Windows.Forms.TabPage

#Region "Properties"
Private _ACTisRemovable As Boolean = True
Private _tooltip As String = String.Empty
#End Region

#Region "Managing Properties"

<Category("Custom"), Browsable(True)> _
Public Property Tooltip() As String
Get
Return _tooltip
End Get
Set(ByVal value As String)
        _tooltip = value
        Me.Invalidate()

End Set
End Property

<CategoryAttribute("ACT!"), _
Description("Can the end-user remove this control from the form."), _
DefaultValueAttribute(True), _
Browsable(False), _
TypeConverter(GetType(DesignerTypeConverter))> _
Public Property ACTisRemovable() As String
Get
Return _ACTisRemovable
End Get
Set(ByVal value As String)
_ACTisRemovable = value
           
        End Set
End Property


#End Region

End Class
#End Region

#Region " TIMER EXTENTION "

 <ToolboxBitmap(GetType(Windows.Forms.Timer))> _
Public Class TimerGallanex : Inherits Windows.Forms.Timer

#Region "Properties"
Private _ACTisRemovable As Boolean = True
Private _tooltip As String = String.Empty
#End Region

#Region "Managing Properties"

<Category("Custom"), Browsable(True)> _
Public Property Tooltip() As String
Get
Return _tooltip
End Get
Set(ByVal value As String)
        _tooltip = value

End Set
End Property

<CategoryAttribute("ACT!"), _
Description("Can the end-user remove this control from the form."), _
DefaultValueAttribute(True), _
Browsable(False), _
TypeConverter(GetType(DesignerTypeConverter))> _
Public Property ACTisRemovable() As String
Get
Return _ACTisRemovable
End Get
Set(ByVal value As String)
_ACTisRemovable = value

End Set
End Property


#End Region

End Class


#End Region

#Region " TREE NODE EXTENTION "

 <ToolboxBitmap(GetType(Windows.Forms.TreeNode))> _
 Public Class TreeNodeGallanex : Inherits Windows.Forms.TreeNode


#Region "Properties"
Private _ACTisRemovable As Boolean = True    
#End Region


#Region "Managing Properties"

    
<CategoryAttribute("ACT!"), _
Description("Can the end-user remove this control from the form."), _
DefaultValueAttribute(True), _
Browsable(False), _
TypeConverter(GetType(DesignerTypeConverter))> _
Public Property ACTisRemovable() As String
Get
Return _ACTisRemovable
End Get
Set(ByVal value As String)
_ACTisRemovable = value

End Set
End Property

#End Region

 End Class

#End Region

#Region " TREEVIEW EXTENTION "

 <ToolboxBitmap(GetType(Windows.Forms.TreeView))> _
Public Class TreeViewGallanex : Inherits Windows.Forms.TreeView

#Region "Properties"
Private _ACTisRemovable As Boolean = True
Private _tooltip As String = String.Empty
#End Region

#Region "Managing Properties"


<Category("Custom"), Browsable(True)> _
Public Property Tooltip() As String
Get
Return _tooltip
End Get
Set(ByVal value As String)
        _tooltip = value
         Me.Invalidate()
       
End Set
End Property

<CategoryAttribute("ACT!"), _
Description("Can the end-user remove this control from the form."), _
DefaultValueAttribute(True), _
Browsable(False), _
TypeConverter(GetType(DesignerTypeConverter))> _
Public Property ACTisRemovable() As String
Get
Return _ACTisRemovable
End Get
Set(ByVal value As String)
_ACTisRemovable = value

End Set
End Property

#End Region


End Class

End Namespace
#End Region


#Region "Component Editors"
Public Class _ComponentEditors
    Public Class myFormPropertyEditor
        Inherits PropertyEditorBase
        Private WithEvents myQBMapping As EditorQBMapping
        Private WithEvents myCodeEditor As EditorCode
        Private WithEvents myLinkedFields As EditorLinkedFields
        Private WithEvents myCascadingFields As EditorDropdownCascade

        Protected Overrides Function GetEditControl(ByVal Control As Object, ByVal PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control

            Select Case PropertyName
                
                Case "LinkedFields"
                    myLinkedFields = New EditorLinkedFields(Control, PropertyName, CurrentValue, CommonPlugin.ACTFM)
                    Return myLinkedFields

                Case "CascadingFields"
                    myCascadingFields = New EditorDropdownCascade(Control, PropertyName, CurrentValue, CommonPlugin.ACTFM)
                    Return myCascadingFields
                    
                Case "QB_FieldMapping"                
                    myQBMapping = New EditorQBMapping(Control, PropertyName, CurrentValue)
                    Return myQBMapping

                Case "ACTLinkedFields"
                    myLinkedFields = New EditorLinkedFields(Control, PropertyName, CurrentValue, CommonPlugin.ACTFM)
                    Return myLinkedFields

                Case "ACTCodeSnippet"
                    myCodeEditor = New EditorCode(Control, PropertyName, CurrentValue, CommonPlugin.ACTAPP, CommonPlugin.ACTFM)
                    Return myCodeEditor

                Case "ACTDropDownLookup"
                    myLinkedFields = New EditorLinkedFields(Control, PropertyName, CurrentValue, CommonPlugin.ACTFM)
                    Return myLinkedFields

                Case Else
                    Return Nothing
            End Select
        End Function

        Protected Overrides Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object

            If TypeOf EditControl Is EditorLinkedFields Then
                If myLinkedFields Is Nothing Then
                    Return OldValue
                ElseIf myLinkedFields.IsCanceled = True Then
                    Return OldValue
                Else
                    Return myLinkedFields.GetFieldsString()
                End If

            ElseIf TypeOf EditControl Is EditorDropdownCascade Then
                If myCascadingFields Is Nothing Then
                    Return OldValue
                ElseIf myCascadingFields.IsCanceled = True Then
                    Return OldValue
                Else
                    Return myCascadingFields.GetFieldsString()
                End If


                
            ElseIf TypeOf EditControl Is EditorQBMapping Then

                If myQBMapping Is Nothing Then
                    Return OldValue
                ElseIf myQBMapping.IsCanceled = True Then
                    Return OldValue
                Else
                    Return myQBMapping.GetMapString()
                End If

            ElseIf TypeOf EditControl Is EditorCode Then
                If myCodeEditor Is Nothing Then
                    Return OldValue
                ElseIf myCodeEditor.IsCanceled = True Then
                    Return OldValue
                Else
                    Return myCodeEditor.GetCode()
                End If

            Else
                Return Nothing
            End If

        End Function

    End Class
End Class
#End Region
