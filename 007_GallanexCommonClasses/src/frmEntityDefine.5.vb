' Opens a layout designer for this form's entity, either on an existing layout file the user picks
' or on a new one the user names. Creating a layout first constructs and disposes an item edit
' form given the target file name, then opens the designer only if that file exists afterward.
' Both paths fetch a custom entity descriptor by entity name and pass it, with the file, to a
' modal designer. Exceptions are logged, not raised. Closing the form backs up settings through
' the host framework.
Imports Gallanex.Common.Utilities

Partial Public Class frmEntityDefine
    Inherits System.Windows.Forms.Form

#Region "Methods"

    Private Sub OpenEditForm()
        Try
            ' The entity name is read before the dialog opens and is used both to look up the
            ' descriptor and to label the designer.
            Dim name As String = EntityDescriptor.Name
            Dim fileName As String

            Dim dialog As New OpenFileDialog
            dialog.Filter = "Custom Layout (*.dly)|*.dly"
            dialog.InitialDirectory = Preferences.PreferenceFolderShared
            dialog.Title = "Impact Suite"
            If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                fileName = dialog.FileName

                Dim RecievedEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, name)

                Dim designer As New Gallanex.UI.Designer.DesignerShell(fileName, Nothing, name, HostFramework, RecievedEntityDescriptor, False, False)
                'Ok All done Show the form
                designer.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here explicitly.
                designer.Dispose()


            End If
            dialog.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "EditForm")

        End Try
    End Sub

    Private Sub OpenCreateForm()
        Try
            Dim name As String = EntityDescriptor.Name
            Dim filter As New SaveFileDialog
            Dim filename As String
            filter.Filter = "Custom Layout (*.dly)|*.dly"
            filter.InitialDirectory = Preferences.PreferenceFolderShared
            filter.Title = "Impact Suite"
            If filter.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim justname As String
                Dim justPath As String
                filename = filter.FileName
                justname = Computer.JustFileName(filter.FileName)
                justPath = Computer.JustPath(filter.FileName) & "\"
                ' Not binds tighter than Or, so the name is prefixed unless it already starts with
                ' "ENTITY." followed by more than just "DLY". For entity Order: "layout.dly"
                ' becomes "Order.layout.dly", "Order.main.dly" is kept, and "Order.dly" becomes
                ' "Order.Order.dly".
                If Not justname.ToUpper.StartsWith(EntityDescriptor.Name.ToString.ToUpper & ".") Or justname.ToUpper.StartsWith(EntityDescriptor.Name.ToString.ToUpper & ".DLY") Then
                    filename = justPath & Utilities.Strings.ProperCase(EntityDescriptor.Name) & "." & justname
                Else
                    filename = justPath & justname
                End If
                'Check if we have an Custom Entity descriptor
                If EntityDescriptor IsNot Nothing Then
                    ' The toolkit folder sits under the user's Personal folder, and the workgroup
                    ' path comes from the host framework; both go into the view preferences handed
                    ' to the edit form.
                    Dim designerPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\"
                    Dim workgroupPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    Dim ToolOptions As New Preferences_View(designerPath, workgroupPath, HostFramework.CurrentDatabase, name, True, String.Empty)

                    ' The form is never shown; it is built with the target file name and disposed
                    ' at once, and the existence check below decides whether the designer opens.
                    Dim t As New frmSubEntityItemEditGallanex(HostFramework, Utilities.GallanexEnumorators.EntityViewMode.View, Utilities.GallanexEnumorators.EntityTabMode.Tabbed, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, ToolOptions, Preferences, filename)
                    t.Dispose()
                    t = Nothing
                End If

                'Ok All done Show the form
                If IO.File.Exists(filename) Then
                    Dim RecievedEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, name)

                    Dim designer As New Gallanex.UI.Designer.DesignerShell(filename, Nothing, name, HostFramework, RecievedEntityDescriptor, False, False)
                    designer.ShowDialog()
                    designer.Dispose()
                End If

            End If
            filter.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "EditForm")

        End Try
    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenMathFormulas()
    End Sub

    Private Sub OpenMathFormulas()
        Try
        Catch ex As Exception
            LogError.Write(ex, "OpenMathFormulas")
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        OpenMathFormulas()
    End Sub

    Friend Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' This runs on every close; a failing backup is only logged, so it never cancels the
            ' close.
            Gallanex.Common.Toolkit.Backup.BackupImpactSettings(HostFramework)
        Catch ex As Exception
            LogError.Write(ex, "SavePreferences:BackupImpactSettings")
        End Try
    End Sub

    Public Delegate Sub CustomEventArgs()

End Class
