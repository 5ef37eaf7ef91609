' Shows a dialog for exporting settings of chosen custom tables into one zip file. The constructor
' fills a checked list with the host framework's custom sub-entity descriptors and selects a
' default one. The OK handler checks that at least one settings category and one table are checked
' and that the password entries agree. It then asks for a target file, passes the checked table
' names and category flags to CustomSubEntity.ExportCustomTableSettings, and confirms that the
' file now exists. The password checkbox enables or disables the password group.
Imports Gallanex.Common.Utilities

Public Class frmEntitySettingsExport
    ''' <summary>
    ''' Kept by the constructor so the OK handler can pass them to the export call.
    ''' </summary>
    Dim HostFramework As Act.Framework.ActFramework
    Dim Preferences As Preferences_Impact

#Region "Constructor & Disposer"

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal cPreferences_Toolkit As Preferences_Impact, _
                   ByVal DefaultEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Preferences = cPreferences_Toolkit

        Try
            ' The list holds descriptor objects, not strings, so DisplayMember picks the text
            ' shown and the OK handler can cast checked items back to descriptors.
            Me.chklstCustomTable.Items.AddRange(Me.HostFramework.CustomEntities.GetCustomSubEntities)
            Me.chklstCustomTable.DisplayMember = "DisplayName"
            If Me.chklstCustomTable.Items.Count > 0 Then Me.chklstCustomTable.SelectedIndex = 0
            ' Sorting can reorder the items after index 0 was chosen, so any later index lookup
            ' must run against the sorted order.
            Me.chklstCustomTable.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "chklstCustomTable.Items.AddRange")
        End Try

        ' Any error while matching the default descriptor is ignored, which keeps whatever
        ' selection the first block made.
        Try
            If Not DefaultEntityDescriptor Is Nothing Then
                Dim i As Integer = 0
                ' The counter tracks positions in the sorted list, so a name match on the third
                ' item sets SelectedIndex to 2. This only selects the item and does not check it,
                ' while the export reads checked items only.
                For Each o As Act.Framework.CustomEntities.CustomEntityDescriptor In Me.chklstCustomTable.Items
                    If o.Name = DefaultEntityDescriptor.Name Then
                        Me.chklstCustomTable.SelectedIndex = i
                        Exit For
                    Else
                        i = i + 1
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Procedures & Functions"

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Passes only when at least one of the ten settings checkboxes is ticked.
            If Me.chkfileTypeDLY.Checked = False And _
               Me.chkfileTypeDOC.Checked = False And _
               Me.chkfileTypeRTF.Checked = False And _
               Me.chkfileTypeDTB.Checked = False And _
               Me.chkfileTypeLAY.Checked = False And _
               Me.chkfileTypeMATH.Checked = False And _
               Me.chkfileTypeRULE.Checked = False And _
               Me.chkfileTypeTOOL.Checked = False And _
               Me.chkfileTypeTPL.Checked = False And _
               Me.chkfileTypePICKLISTS.Checked = False Then
                MessageBox.Show("You must select at least one 'Settings Option'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Table choice comes from the checkmarks, not the highlighted selection.
            If Me.chklstCustomTable.CheckedItems.Count = 0 Then
                MessageBox.Show("You must select at least one 'Custom table'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' An empty first entry is rejected even when both entries match.
            If Me.chkPassWordProtectFile.CheckState = CheckState.Checked Then
                ' Both entries are compared as typed, so entries that differ only by leading or
                ' trailing spaces fail this check.
                If Me.txtPassword1.Text = "" OrElse Me.txtPassword1.Text <> Me.txtPassword2.Text Then
                    MessageBox.Show("Passwords do not match!", "Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.txtPassword1.Focus()
                    Exit Sub
                End If
            End If

            ' The dialog starts in a templates folder under the application's startup directory.
            Dim strInitialFilePath As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"
            Dim oFileDLG As New SaveFileDialog
            oFileDLG.DefaultExt = "zip"
            oFileDLG.InitialDirectory = Computer.JustPath(strInitialFilePath)
            oFileDLG.Filter = "Zip Files|*.ZIP|All Files| *.*"

            If oFileDLG.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim oTables As New ArrayList
                ' Only the descriptor names go to the export routine.
                For Each oDesctiptor As Act.Framework.CustomEntities.CustomEntityDescriptor In Me.chklstCustomTable.CheckedItems
                    oTables.Add(oDesctiptor.Name)
                Next
                ' The flags are passed by position, so their order here must follow the export
                ' routine's parameter order, which differs from the validation order above. The
                ' password is empty when protection is off.
                If CustomSubEntity.ExportCustomTableSettings(Me.HostFramework, _
                                                             oTables, _
                                                             Me.Preferences.PreferenceFolderShared, _
                                                             oFileDLG.FileName, _
                                                             If(Me.chkPassWordProtectFile.Checked, Me.txtPassword1.Text, ""), _
                                                             Me.chkfileTypeDTB.Checked, _
                                                             Me.chkfileTypeDLY.Checked, _
                                                             Me.chkfileTypeLAY.Checked, _
                                                             Me.chkfileTypeRULE.Checked, _
                                                             Me.chkfileTypeMATH.Checked, _
                                                             Me.chkfileTypeDOC.Checked, _
                                                             Me.chkfileTypeRTF.Checked, _
                                                             Me.chkfileTypeTPL.Checked, _
                                                             Me.chkfileTypeTOOL.Checked, _
                                                             Me.chkfileTypePICKLISTS.Checked) Then
                    ' A success return alone is not trusted. The dialog closes with OK only if the
                    ' chosen file actually exists on disk.
                    If IO.File.Exists(oFileDLG.FileName) = True Then
                        MessageBox.Show("Export complete.                                    ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    Else
                        MessageBox.Show("Error creating file: " & oFileDLG.FileName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
            oFileDLG.Dispose()

        Catch ex As Exception
            ' Errors are logged and the form stays open.
            LogError.Write(ex, "btnOK_Click")
        End Try
    End Sub

#End Region

#Region "Events"

    Private Sub chkPassWordProtectFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPassWordProtectFile.CheckedChanged
        ' Keeps the password fields usable only while protection is checked.
        Me.grpBoxPassword.Enabled = Me.chkPassWordProtectFile.Checked
    End Sub

#End Region

End Class
