' Base class for design-time property editors: a derived class builds an edit control for a named
' property and later reads the edited value back from it. EditValue gets the Windows Forms editor
' service from the provider and passes the edited object to GetEditControl, unwrapping a
' CustomPropertyManager to its Obj first. A Form is shown as a modal dialog and any other control
' as a drop-down. GetEditedValue is then called unless Escape was pressed. The service and the
' control are kept in fields, so CloseDropDownWindow and the key handler act on the edit in
' progress.
Imports System.Drawing.Design
Imports System.Windows.Forms.Design


Public MustInherit Class PropertyEditorBase
    Inherits UITypeEditor

    ''' <summary>
    ''' Assigned on each EditValue call. It stays Nothing before the first edit, so
    ''' CloseDropDownWindow does nothing until then.
    ''' </summary>
    Protected IEditorService As IWindowsFormsEditorService
    Private WithEvents m_EditControl As System.Windows.Forms.Control
    ''' <summary>
    ''' Reset to False before each control is shown and set by PreviewKeyDown. When it is True,
    ''' EditValue returns the incoming value untouched.
    ''' </summary>
    Private m_EscapePressed As Boolean

    'Has to be overridden in derived classes
    'Get Control

    Protected MustOverride Function GetEditControl(
    ByVal Control As Object,
    PropertyName As String,
    ByVal CurrentValue As Object) As System.Windows.Forms.Control

    ''' <summary>
    ''' Called after ShowDialog or DropDownControl returns, with the same control GetEditControl
    ''' produced, so a derived class can read the user's input from it.
    ''' </summary>
    Protected MustOverride Function GetEditedValue(
    ByVal EditControl As System.Windows.Forms.Control,
    PropertyName As String,
    ByVal OldValue As Object) As Object

    '****************************************************************************
    '       SET UP CONTROL PANEL
    '****************************************************************************
    Public Overrides Function GetEditStyle(context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle

        ' Both paths return Modal, so the grid always offers the ellipsis button. The control
        ' built here serves only the Form type test. Any exception is swallowed, including the
        ' cast failing when the instance is not a CustomPropertyManager.
        Try
            Dim myControl As Control = Nothing
            Dim myParent As Object = CType(CType(context.Instance, Gallanex.UI.Designer.CustomPropertyManager).Obj, Object)
            myControl = Me.GetEditControl(myParent, context.PropertyDescriptor.Name, context.PropertyDescriptor.GetValue(context.Instance))

            If TypeOf myControl Is Form Then
                Return UITypeEditorEditStyle.Modal
            End If

        Catch
        End Try

        Return UITypeEditorEditStyle.Modal

    End Function


    Public Overrides Function EditValue(context As System.ComponentModel.ITypeDescriptorContext, provider As System.IServiceProvider, value As Object) As Object

        Try

            If Not context Is Nothing AndAlso Not provider Is Nothing Then

                Me.IEditorService = DirectCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)

                If Not IEditorService Is Nothing Then
                    Dim strPropertyName As String = context.PropertyDescriptor.Name

                    Dim myParent As Object = context.Instance
                    ' Grid instances wrapped in CustomPropertyManager are unwrapped, so derived
                    ' editors receive the real object; other instances are passed as they are.
                    If TypeOf myParent Is Gallanex.UI.Designer.CustomPropertyManager Then myParent = CType(myParent, Gallanex.UI.Designer.CustomPropertyManager).Obj
                    m_EditControl = Me.GetEditControl(myParent, strPropertyName, value)
                    If Not m_EditControl Is Nothing Then
                        m_EscapePressed = False
                        If TypeOf m_EditControl Is Form Then
                            ' ShowDialog and DropDownControl both block until the user closes the
                            ' UI, so the lines after them run once editing is over.
                            IEditorService.ShowDialog(CType(m_EditControl, Form))
                        Else
                            IEditorService.DropDownControl(m_EditControl)
                        End If
                        If m_EscapePressed Then Return value
                        Return Me.GetEditedValue(m_EditControl, strPropertyName, value)
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

        ' Reached when the context, provider or editor service is missing, or when GetEditControl
        ' returned Nothing. The base editor then hands back the value unchanged.
        Return MyBase.EditValue(context, provider, value)

    End Function

    Public Function GetIWindowsFormsEditorService() As IWindowsFormsEditorService
        Return IEditorService
    End Function

    ''' <summary>
    ''' Lets a drop-down control close itself, for example once a choice is made.
    ''' </summary>
    Public Sub CloseDropDownWindow()
        If Not IEditorService Is Nothing Then
            IEditorService.CloseDropDown()
        End If
    End Sub

    Private Sub m_EditControl_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles m_EditControl.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            m_EscapePressed = True
        End If
    End Sub
End Class
