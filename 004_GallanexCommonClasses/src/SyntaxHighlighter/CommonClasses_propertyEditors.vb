' Picks the editor control for a designer property by the property's name, then reads the edited
' value back once the base editor's dialog or drop-down closes. The base class calls
' GetEditControl first and then GetEditedValue with the same control. The WithEvents fields keep
' the last editor built of each kind so that the second call can query it. When an editor reports
' IsCanceled, the old value comes back unchanged.
Imports bc.Parser

Namespace SyntaxHighlighter

    ''' <summary>
    ''' Pairs a list of strings with a single color. Both public fields start out empty.
    ''' </summary>
    Public Class SyntaxList

#Region "Methods"
        Public m_rgList As New List(Of String)
        Public m_color As New Drawing.Color
#End Region

    End Class


End Namespace

#Region "Editors"
Public Class _ComponentEditors

    Public Class myFormPropertyEditor : Inherits Gallanex.Common.Classes.PropertyEditorBase

#Region "Variables"
        ''' <summary>
        ''' Each field is overwritten whenever GetEditControl builds that kind of editor, so it
        ''' refers to the most recent instance.
        ''' </summary>
        Dim WithEvents myQBMapping As EditorQBMapping
        Dim WithEvents myCodeEditor As EditorCode
        Dim WithEvents myLinkedFields As EditorLinkedFields
        Dim WithEvents myCascadingFields As EditorDropdownCascade
#End Region

#Region "Custom Controls"

        ''' <summary>
        ''' Three property names share EditorLinkedFields and so share the myLinkedFields field. An
        ''' unlisted name returns Nothing, and the base EditValue then shows no UI and falls back to
        ''' its default result.
        ''' </summary>
        Protected Overrides Function GetEditControl(Control As Object, PropertyName As String, CurrentValue As Object) As System.Windows.Forms.Control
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
            End Select

            Return Nothing
        End Function


        ''' <summary>
        ''' Dispatches on the control's type rather than on PropertyName, and reads from the
        ''' matching field rather than from EditControl. A control of an unlisted type yields
        ''' Nothing, not OldValue.
        ''' </summary>
        Protected Overrides Function GetEditedValue(EditControl As System.Windows.Forms.Control, PropertyName As String, OldValue As Object) As Object

            If TypeOf EditControl Is EditorLinkedFields Then
                If myLinkedFields Is Nothing Then Return OldValue
                If myLinkedFields.IsCanceled = True Then Return OldValue
                Return myLinkedFields.GetFieldsString
            End If

            If TypeOf EditControl Is EditorDropdownCascade Then
                If myCascadingFields Is Nothing Then Return OldValue
                If myCascadingFields.IsCanceled = True Then Return OldValue
                Return myCascadingFields.GetFieldsString
            End If

            If TypeOf EditControl Is EditorQBMapping Then
                If myQBMapping Is Nothing Then Return OldValue
                If myQBMapping.IsCanceled = True Then Return OldValue
                Return myQBMapping.GetMapString
            End If

            If TypeOf EditControl Is EditorCode Then
                If myCodeEditor Is Nothing Then Return OldValue
                If myCodeEditor.IsCanceled = True Then Return OldValue
                Return myCodeEditor.GetCode
            End If

            Return Nothing
        End Function

#End Region

    End Class

End Class

#End Region
