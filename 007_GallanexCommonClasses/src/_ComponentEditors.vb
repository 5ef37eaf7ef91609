' Holds the grid editor used by ACT! properties: the property name decides which editor window is
' built, and that window's result becomes the new value. GetEditControl keeps each editor in a
' field, and GetEditedValue reads from that same field after PropertyEditorBase has shown it. Both
' calls must therefore run on the same instance, in that order.
Imports System.Windows.Forms
Public Class _ComponentEditors
    Public Class myFormPropertyEditor
        Inherits PropertyEditorBase
        Private WithEvents myACTSecurity As EditorSecurity
        Private WithEvents myQBMapping As EditorQBMapping
        Private WithEvents myCodeEditor As EditorCode
        Private WithEvents myLinkedFields As EditorLinkedFields
        Protected Overrides Function GetEditControl(ByVal Control As Object, ByVal PropertyName As String, ByVal CurrentValue As Object) As Windows.Forms.Control
            ' Matching is on the exact property name. Three names, LinkedFields, ACTLinkedFields
            ' and ACTDropDownLookup, share EditorLinkedFields, and the linked-fields and code
            ' editors also receive ACT! objects from CommonPlugin.
            Select Case PropertyName

                Case "LinkedFields"
                    myLinkedFields = New EditorLinkedFields(Control, PropertyName, CurrentValue, CommonPlugin.ACTFM)
                    Return myLinkedFields

                Case "QB_FieldMapping"
                    myQBMapping = New EditorQBMapping(Control, PropertyName, CurrentValue)
                    Return myQBMapping

                Case "ACTSecurity"
                    myACTSecurity = New EditorSecurity(Control, PropertyName, CurrentValue)
                    Return myACTSecurity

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
            ' Any other property name gets Nothing, which makes EditValue fall back to returning
            ' the value unchanged.
            Return Nothing
        End Function
        ''' <summary>
        ''' The edit control's type picks which stored editor to read. If no editor was stored, or
        ''' that editor was canceled, the old value is returned, so the property keeps what it had.
        ''' </summary>
        Protected Overrides Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object
            If TypeOf EditControl Is EditorLinkedFields Then
                If myLinkedFields Is Nothing Then Return OldValue
                If myLinkedFields.IsCanceled Then Return OldValue
                Return myLinkedFields.GetFieldsString
            End If
            If TypeOf EditControl Is EditorSecurity Then
                If myACTSecurity Is Nothing Then Return OldValue
                If myACTSecurity.IsCanceled Then Return OldValue
                Return myACTSecurity.GetTeamsString
            End If
            If TypeOf EditControl Is EditorQBMapping Then
                If myQBMapping Is Nothing Then Return OldValue
                If myQBMapping.IsCanceled Then Return OldValue
                Return myQBMapping.GetMapString
            End If
            If TypeOf EditControl Is EditorCode Then
                If myCodeEditor Is Nothing Then Return OldValue
                If myCodeEditor.IsCanceled Then Return OldValue
                Return myCodeEditor.GetCode
            End If
            Return Nothing
        End Function
    End Class
End Class
