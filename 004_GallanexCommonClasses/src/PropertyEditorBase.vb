Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Windows.Forms.Design
Imports System.Drawing.Design
Imports System.Drawing
Imports Microsoft.Win32
Imports System.Data
Imports Gallanex.Common.Utilities


''' <summary>
''' Shared drop-down or dialog editing. Subclasses build the edit control per property and turn its
''' state back into a value.
''' </summary>
Public MustInherit Class PropertyEditorBase : Inherits UITypeEditor

#Region "Variables"
    Protected IEditorService As IWindowsFormsEditorService
    Private WithEvents m_EditControl As Control
    Private m_EscapePressed As Boolean
#End Region

#Region "Overridden UITypeEditor methods"
    ''' <summary>
    ''' Both paths return Modal, and any failure is swallowed. This probe passes the wrapped Obj,
    ''' as EditValue does.
    ''' </summary>
    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Try

            Dim EditControl As Control = Nothing

            Dim obj As System.Object = CType(context.Instance, Gallanex.UI.Designer.CustomPropertyManager).Obj
            EditControl = GetEditControl(obj, context.PropertyDescriptor.Name, context.PropertyDescriptor.GetValue(context.Instance))

            Dim IsForm As Boolean = TypeOf EditControl Is Form
            If Not EditControl Is Nothing Then EditControl.Dispose()
            If IsForm Then
                Return UITypeEditorEditStyle.Modal
            End If
        Catch : End Try

        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Try
            If Not context Is Nothing AndAlso Not provider Is Nothing Then

                ' Get a service to display the custom UI.
                IEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

                If Not IEditorService Is Nothing Then

                    Dim PropertyName As String = context.PropertyDescriptor.Name                        ' Which property is being edited? 
                    Dim ShadowProp As Boolean = True

                    ' Assigning the WithEvents field moves the PreviewKeyDown handler onto this
                    ' new control.
                    Dim obj As System.Object = context.Instance
                    If TypeOf obj Is Gallanex.UI.Designer.CustomPropertyManager Then obj = CType(obj, Gallanex.UI.Designer.CustomPropertyManager).Obj
                    m_EditControl = GetEditControl(obj, PropertyName, value)               ' The control used for editing must be initialized here, when called with an actual property.

                    If Not m_EditControl Is Nothing Then
                        ' Cleared before showing so an Escape from an earlier edit cannot discard
                        ' this one.
                        m_EscapePressed = False
                        'Check for a form type
                        If TypeOf m_EditControl Is Form Then

                            'Invoke the selecter
                            IEditorService.ShowDialog(CType(m_EditControl, Form))
                        Else
                            ' Both calls block until the dialog or drop-down closes, so the checks
                            ' below see the final state.
                            IEditorService.DropDownControl(m_EditControl)
                        End If

                        Try
                            If m_EscapePressed Then Return value                                            ' If ESCAPE was pressed, don't accept the new value
                            Return GetEditedValue(m_EditControl, PropertyName, value)                       ' Return the value taken from the edit control.
                        Finally
                            If TypeOf m_EditControl Is Form Then m_EditControl.Dispose()
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

        ' Reached when the context, provider or editor service is missing, or no editor is
        ' offered. The base returns the value unchanged.
        Return MyBase.EditValue(context, provider, value)

    End Function
#End Region

#Region "Custom Methods"
    ' This method has to be implemented in specific type editors. It should create and return an instance of the control used 
    ' for displaying the property.

    Protected MustOverride Function GetEditControl(ByVal Control As Object, ByVal PropertyName As String, ByVal CurrentValue As Object) As Control
    Protected MustOverride Function GetEditedValue(ByVal EditControl As Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object
    Public Function GetIWindowsFormsEditorService() As IWindowsFormsEditorService
        Return Me.IEditorService
    End Function

    ''' <summary>
    ''' Does nothing until EditValue has obtained an editor service.
    ''' </summary>
    Public Sub CloseDropDownWindow()
        If Not Me.IEditorService Is Nothing Then
            Me.IEditorService.CloseDropDown()
        End If
    End Sub

#End Region

#Region "Events"

    Private Sub m_EditControl_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles m_EditControl.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then m_EscapePressed = True
    End Sub

#End Region

End Class
