' Gives the property grid a reusable editor in which subclasses supply a control for a named
' property and then read the new value back from it. EditValue resolves the edited object,
' unwrapping a CustomPropertyManager, and asks GetEditControl for an editor. It shows a Form as a
' modal dialog and any other control in the drop-down, then asks GetEditedValue for the result
' unless Escape was pressed. The editor control is disposed after each edit, and the editor
' service kept from the last call lets CloseDropDownWindow close a drop-down from outside.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Public MustInherit Class PropertyEditorBase
    Inherits UITypeEditor

    Protected IEditorService As IWindowsFormsEditorService

    Protected MustOverride Function GetEditControl(ByVal Control As Object, ByVal PropertyName As String, ByVal CurrentValue As Object) As Windows.Forms.Control

    Protected MustOverride Function GetEditedValue(ByVal EditControl As Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object

    ''' <summary>
    ''' Declared WithEvents, so assigning a new edit control moves the PreviewKeyDown handler to it;
    ''' m_EscapePressed is reset before each display.
    ''' </summary>
    Private WithEvents m_EditControl As Windows.Forms.Control
    Private m_EscapePressed As Boolean


    ''' <summary>
    ''' Uses its own local m_EditControl and leaves the field alone; if context.Instance is not a
    ''' CustomPropertyManager, the cast throws inside the Try and falls through, and both paths
    ''' return Modal.
    ''' </summary>
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle

        Try
            Dim m_EditControl As Windows.Forms.Control = Nothing
            Dim MyObject As Object = CType(context.Instance, Gallanex.UI.Designer.CustomPropertyManager).Obj
            m_EditControl = GetEditControl(MyObject, context.PropertyDescriptor.Name, context.PropertyDescriptor.GetValue(context.Instance))
            If TypeOf m_EditControl Is System.Windows.Forms.Form Then
                Return UITypeEditorEditStyle.Modal
            End If
        Catch
        End Try
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, _
                                        ByVal provider As System.IServiceProvider, ByVal value As Object) As Object

        Try
            Dim PropertyName As String
            If Not context Is Nothing AndAlso Not provider Is Nothing Then

                IEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

                If Not IEditorService Is Nothing Then
                    'Get the property name
                    PropertyName = context.PropertyDescriptor.Name

                    If True Then
                        Dim MyObject As Object = context.Instance
                        If TypeOf MyObject Is Gallanex.UI.Designer.CustomPropertyManager Then MyObject = CType(MyObject, Gallanex.UI.Designer.CustomPropertyManager).Obj
                        m_EditControl = GetEditControl(MyObject, PropertyName, value)
                    End If

                    If Not m_EditControl Is Nothing Then
                        m_EscapePressed = False
                        Try
                            If TypeOf m_EditControl Is System.Windows.Forms.Form Then
                                IEditorService.ShowDialog(CType(m_EditControl, System.Windows.Forms.Form))
                            Else
                                IEditorService.DropDownControl(m_EditControl)
                            End If
                            ' Escape keeps the original value, so GetEditedValue is not consulted.
                            If m_EscapePressed Then Return value
                            ' Runs inside the Try, before Finally disposes the control, so
                            ' GetEditedValue can still read the control's state.
                            Return GetEditedValue(m_EditControl, PropertyName, value)
                        Finally
                            m_EditControl.Dispose()
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

        ' Reached when context, provider, the editor service or the edit control is missing;
        ' UITypeEditor.EditValue then returns the value unchanged.
        Return MyBase.EditValue(context, provider, value)
    End Function

    Public Function GetIWindowsFormsEditorService() As IWindowsFormsEditorService
        Return IEditorService
    End Function

    ''' <summary>
    ''' IEditorService is set only during EditValue, so before any edit this call does nothing.
    ''' </summary>
    Public Sub CloseDropDownWindow()
        If Not IEditorService Is Nothing Then
            IEditorService.CloseDropDown()
        End If
    End Sub

    Private Sub m_EditControl_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles m_EditControl.PreviewKeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            m_EscapePressed = True
        End If
    End Sub

End Class
