' Gives ACTSecurity a modal editor that shows frmSecurity through the property grid's editor
' service. EditValue returns the text of the dialog's checked list box. It falls back to the base
' editor when the provider, context or instance is missing, and returns the original value when
' the dialog step throws.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Namespace CustomControls
Namespace _ComponentEditors

    Public Class myFormPropertyEditor
        Inherits System.Drawing.Design.UITypeEditor
        Dim editedValue As Object 'The new value of the control:
        Public Overloads Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal Provider As System.IServiceProvider, ByVal value As Object) As Object

            ' The base UITypeEditor returns value unchanged.
            If IsNothing(Provider) OrElse (IsNothing(context)) OrElse (IsNothing(context.Instance)) Then
                Return MyBase.EditValue(context, Provider, value)
            End If
            Dim svc As System.Windows.Forms.Design.IWindowsFormsEditorService
            Dim editingControl As System.Windows.Forms.Control 'as reference for dialog box and for posting changes

            'Get access to the property browser's UI display service:
            Try
                ' If this fails, svc stays Nothing; ShowDialog then throws inside the next Try and
                ' the original value is returned.
                svc = DirectCast(Provider.GetService(GetType(System.Windows.Forms.Design.IWindowsFormsEditorService)), System.Windows.Forms.Design.IWindowsFormsEditorService)
                editingControl = DirectCast(context.Instance, System.Windows.Forms.Control)
            Catch ex As Exception
            End Try
            editedValue = value 'the current value
            Dim lbxSecurityList As New _EditorForms.frmSecurity(svc, context, value)
            Try
                svc.ShowDialog(lbxSecurityList)   'Start the dialog box

                ' The dialog result is not checked, so the list text replaces the value however
                ' the dialog closed.
                editedValue = lbxSecurityList.cklstUserList.GetItemText(lbxSecurityList.cklstUserList.Text)
                Return editedValue
            Catch ex As Exception

            Finally
                ' Disposes the form on both the success and the exception path.
                lbxSecurityList.Dispose()
            End Try
            Return value

        End Function


        ''' <summary>
        ''' Modal makes the grid show an ellipsis button that calls EditValue.
        ''' </summary>
        Public Overloads Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
            Return System.Drawing.Design.UITypeEditorEditStyle.Modal
        End Function

    End Class

End Namespace
End Namespace
