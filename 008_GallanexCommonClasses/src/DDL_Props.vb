' Provides property-grid editors. PropertyEditorBase is an abstract UITypeEditor: a subclass
' supplies an edit control, the base shows it as a modal dialog or a drop-down through the editor
' service, and the subclass then turns the control back into a value. EditValue keeps the editor
' service in a field so that CloseDropDownWindow and GetIWindowsFormsEditorService can reach it
' while the control is open. Two FileNameEditor subclasses browse for DLL files, starting in the
' Plugins folder under the application's startup path.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports Gallanex.Common.Utilities


#Region "EDITORS CLASSES "

Public MustInherit Class PropertyEditorBase
    Inherits UITypeEditor

    Protected IEditorService As IWindowsFormsEditorService
    Private WithEvents m_EditControl As System.Windows.Forms.Control
    ''' <summary>
    ''' Reset before each edit and set by the PreviewKeyDown handler, so Escape makes EditValue
    ''' return the old value unchanged.
    ''' </summary>
    Private m_EscapePressed As Boolean

    Protected MustOverride Function GetEditControl(ByVal Control As Object, ByVal PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control

    Protected MustOverride Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Try
            Dim editCtrl As System.Windows.Forms.Control = Nothing
            Dim instanceObj As Object = CType(context.Instance, Gallanex.UI.Designer.CustomPropertyManager).Obj
            editCtrl = GetEditControl(instanceObj, context.PropertyDescriptor.Name, context.PropertyDescriptor.GetValue(context.Instance))
            If TypeOf editCtrl Is Form Then
                Return UITypeEditorEditStyle.Modal
            End If
        Catch ex As Exception
        End Try
        ' Every path ends in Modal, including a failed cast when the instance is not a
        ' CustomPropertyManager, so drop-down controls are still offered through the grid's dialog
        ' button.
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Try
            If context IsNot Nothing AndAlso provider IsNot Nothing Then
                IEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
                If IEditorService IsNot Nothing Then
                    Dim PropName As String = context.PropertyDescriptor.Name
                    ' As in GetEditStyle, a CustomPropertyManager instance is passed as its wrapped Obj.
                    Dim instanceObj As Object = context.Instance
                    If TypeOf instanceObj Is Gallanex.UI.Designer.CustomPropertyManager Then instanceObj = CType(instanceObj, Gallanex.UI.Designer.CustomPropertyManager).Obj
                    m_EditControl = GetEditControl(instanceObj, PropName, value)
                    If m_EditControl IsNot Nothing Then
                        m_EscapePressed = False
                        If TypeOf m_EditControl Is Form Then
                            ' ShowDialog and DropDownControl both block until the control closes,
                            ' so the escape flag and the edited value are read only afterwards.
                            IEditorService.ShowDialog(CType(m_EditControl, Form))
                        Else
                            IEditorService.DropDownControl(m_EditControl)
                        End If
                        If m_EscapePressed Then
                            Return value
                        End If
                        Return GetEditedValue(m_EditControl, PropName, value)
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
        ' Reached when context, provider or editor service is missing or GetEditControl returns
        ' Nothing; the base UITypeEditor hands back the value unchanged.
        Return MyBase.EditValue(context, provider, value)
    End Function

    Public Function GetIWindowsFormsEditorService() As IWindowsFormsEditorService
        Return IEditorService
    End Function

    Public Sub CloseDropDownWindow()
        If IEditorService IsNot Nothing Then
            IEditorService.CloseDropDown()
        End If
    End Sub

    Private Sub m_EditControl_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles m_EditControl.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            m_EscapePressed = True
        End If
    End Sub

End Class

#End Region


Namespace CustomControls

Friend Class xxxGetDLLFilenName
Inherits System.Windows.Forms.Design.FileNameEditor

   
    Protected Overrides Sub InitializeDialog(ByVal openFileDialog As OpenFileDialog)
        MyBase.InitializeDialog(openFileDialog)

        openFileDialog.Filter = "DLL Files(*.DLL)|*.DLL"
        openFileDialog.Title = "Select a DLL file"        

        Dim strPath As String = Application.StartupPath

       
            ' Application.StartupPath has no trailing separator, so the backslash is added in
            ' front of Plugins.
            strPath &= "\Plugins\"
   
        openFileDialog.InitialDirectory = strPath
    End Sub

End Class

End Namespace

Namespace CustomControls
Friend Class GetDLLFilenName
    Inherits System.Windows.Forms.Design.FileNameEditor

    Public Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As String

        Return String.Empty

    End Function

    ''' <summary>
    ''' Opens the file dialog itself instead of listing values, and returns a String rather than a
    ''' collection.
    ''' </summary>
    Public Function GetStandardValues(ByVal context As ITypeDescriptorContext) As String

        Try
            Dim strPath As String = Application.StartupPath
            strPath &= "\Plugins\"
            Using _diagDLLFileName As New OpenFileDialog()
            _diagDLLFileName.Filter = "DLL Files(*.DLL)|*.DLL"
            _diagDLLFileName.Title = "Gallanex.UI.Impact.v5"
            _diagDLLFileName.InitialDirectory = strPath

            If _diagDLLFileName.ShowDialog() = DialogResult.OK Then
                ' The comparison ignores case. For example, with StartupPath C:\App, choosing
                ' c:\app\plugins\X.dll returns just "X.dll", while choosing D:\Lib\Y.dll returns
                ' the full path.
                If _diagDLLFileName.FileName.ToUpper().StartsWith(strPath.ToUpper()) Then
                    Return _diagDLLFileName.SafeFileName.ToString()
                Else
                    Return _diagDLLFileName.FileName.ToString()
                End If
            Else
                ' Cancelling the dialog yields an empty string, the same result as an error.
                Return String.Empty
            End If
            End Using

        Catch ex As Exception
            ' Any exception, such as a dialog failure, is logged under a fixed label and reported
            ' to the caller as an empty string.
            LogError.Write(ex, "ACTCustomTableFieldList:GetStandardValues")
            Return String.Empty
        End Try


    End Function

End Class
End Namespace
