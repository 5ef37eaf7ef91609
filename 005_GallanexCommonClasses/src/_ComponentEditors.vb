' Property-grid editor that picks a dedicated editor control by property name and turns its result
' back into a property value. GetEditControl creates the editor, passing the edited object, the
' property name, the current value and shared CommonPlugin objects, and keeps it in a typed field.
' GetEditedValue checks the control's type and reads that field. It returns the old value when the
' field is Nothing or the editor reports a cancel, otherwise the editor's string, code or value.
' Several property names share one editor class.
Imports Gallanex.TypeConverters
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports Gallanex.UI.Designer

Public Class _ComponentEditors
    '********************************************************************************************
    '
    '       PROPERTY GRID
    '
    '********************************************************************************************
    Public Class myFormPropertyEditor
        Inherits PropertyEditorBase

        ''' <summary>
        ''' Each field holds the most recent editor of its kind. GetEditStyle also calls
        ''' GetEditControl and replaces a field, but EditValue calls it again right before
        ''' GetEditedValue, so the field matches the control that was shown.
        ''' </summary>
        Private WithEvents myQBMapping As EditorQBMapping
        Private WithEvents myCodeEditor As EditorCode
        Private WithEvents myLinkedFields As EditorLinkedFields
        Private WithEvents myCascadingFields As EditorDropdownCascade
        Private WithEvents myActivityButtons As EditorActivityButtons


        Protected Overrides Function GetEditControl(ByVal Control As Object, PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control

            Select Case PropertyName
                Case "LinkedFields"
                    ' "LinkedFields", "ACTLinkedFields" and "ACTDropDownLookup" all get an
                    ' EditorLinkedFields built with the same arguments.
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
                    ' Only the code editor also receives CommonPlugin.ACTAPP.
                    myCodeEditor = New EditorCode(Control, PropertyName, CurrentValue, CommonPlugin.ACTAPP, CommonPlugin.ACTFM)
                    Return myCodeEditor
                Case "ACTDropDownLookup"
                    myLinkedFields = New EditorLinkedFields(Control, PropertyName, CurrentValue, CommonPlugin.ACTFM)
                    Return myLinkedFields
                Case "Script"
                    myActivityButtons = New EditorActivityButtons(Control, PropertyName, CurrentValue, CommonPlugin.ACTFM)
                    Return myActivityButtons
                Case Else
                    ' Checked only for names not matched above. For example "Activity_Save" gets
                    ' an EditorActivityButtons, the same class "Script" uses.
                    If PropertyName.ToString.StartsWith("Activity_") Then
                        myActivityButtons = New EditorActivityButtons(Control, PropertyName, CurrentValue, CommonPlugin.ACTFM)
                        Return myActivityButtons
                    End If
            End Select
            ' An unknown property yields Nothing, which makes EditValue fall back to the base
            ' editor and keep the value.
            Return Nothing
        End Function

        Protected Overrides Function GetEditedValue(EditControl As System.Windows.Forms.Control, PropertyName As String, ByVal OldValue As Object) As Object

            ' The type test selects the branch, but the value comes from the stored field, which
            ' holds the same instance returned by GetEditControl.
            If TypeOf EditControl Is EditorLinkedFields Then
                If myLinkedFields Is Nothing Then Return OldValue
                If myLinkedFields.IsCanceled Then Return OldValue

                Return myLinkedFields.GetFieldsString

            ElseIf TypeOf EditControl Is EditorDropdownCascade Then
                If myCascadingFields Is Nothing Then Return OldValue
                If myCascadingFields.IsCanceled Then Return OldValue

                Return myCascadingFields.GetFieldsString


            ElseIf TypeOf EditControl Is EditorQBMapping Then
                If myQBMapping Is Nothing Then Return OldValue
                If myQBMapping.IsCanceled Then Return OldValue

                Return myQBMapping.GetMapString

            ElseIf TypeOf EditControl Is EditorCode Then
                If myCodeEditor Is Nothing Then Return OldValue
                If myCodeEditor.IsCanceled Then Return OldValue

                Return myCodeEditor.GetCode

            ElseIf TypeOf EditControl Is EditorActivityButtons Then
                If myActivityButtons Is Nothing Then Return OldValue
                If myActivityButtons.IsCanceled Then Return OldValue

                ' The property name is passed on because one editor class serves "Script" and
                ' every "Activity_" property.
                Return myActivityButtons.GetValue(PropertyName)

            End If

            ' Any other control type leaves the property unchanged.
            Return OldValue

        End Function


    End Class


End Class
