Imports System.ComponentModel
Imports System.Drawing.Design

' Written from its caller (ButtonMathFunctionGallanex's MathFunction, which names it as its property-grid editor):
' 006's ConvertDefaultFieldLists.vb holds a MathFunctions that lists a lookup table's fields (not built: the file
' repeats the built type converters), no editor of math functions. This one opens the math-function picker
' (EditorSelectMathFunction) on the button's record type and gives back the function chosen.
Namespace CustomControls
    Friend Class MathFunctions
        Inherits UITypeEditor

        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.Modal
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Dim Button As ButtonMathFunctionGallanex = TryCast(context?.Instance, ButtonMathFunctionGallanex)
            If Button Is Nothing Then Return value
            Using Editor As New EditorSelectMathFunction(If(Button.HostFramework, CommonPlugin.ACTFM), Button.EntityName, String.Empty)
                If Editor.ShowDialog() = DialogResult.OK Then Return Editor.GetMathFunction
            End Using
            Return value
        End Function
    End Class
End Namespace
