' A dialog that exports settings for one or more custom tables to a zip file. The constructor
' fills a checked list with the host's custom sub-entities and preselects one. The OK handler
' checks that at least one settings option and one table are chosen, and that the password entries
' agree. It then asks for a target file and passes the table names, the option flags and the
' password to CustomSubEntity.ExportCustomTableSettings.
Imports Gallanex.Common.Utilities

Public Class frmEntitySettingsExport

#Region " Private Fields "
	''' <summary>
	''' Source of the custom sub-entities shown in the list, and also passed to the export call.
	''' </summary>
	Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Supplies PreferenceFolderShared, the shared folder the export reads settings from.
    ''' </summary>
    Private Preferences As Preferences_Impact
#End Region

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal cPreferences_Toolkit As Preferences_Impact, ByVal DefaultEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor)
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		Me.HostFramework = HostFramework
		Me.Preferences = cPreferences_Toolkit
		Try
            ' On failure the error is logged and the list stays empty, so OK later stops at the
            ' 'Custom table' check.
            Me.chklstCustomTable.Items.AddRange(Me.HostFramework.CustomEntities.GetCustomSubEntities())
            Me.chklstCustomTable.DisplayMember = "DisplayName"
            If Me.chklstCustomTable.Items.Count > 0 Then
                Me.chklstCustomTable.SelectedIndex = 0   'Select first item by default
            End If
			Me.chklstCustomTable.Sorted = True
		Catch ex As Exception
			LogError.Write(ex, "chklstCustomTable.Items.AddRange")
        End Try
        Try
            If Not DefaultEntityDescriptor Is Nothing Then
                Dim i As Int32 = 0
                ' This runs after Sorted is set, so i counts positions in the sorted list. A
                ' failure here is swallowed, leaving the selection made above.
                For Each customEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In Me.chklstCustomTable.Items
                    If customEntityDescriptor.Name = DefaultEntityDescriptor.Name Then
                        Me.chklstCustomTable.SelectedIndex = i
                        Exit For
                    End If
                    i += 1
                Next
            End If
        Catch

        End Try
    End Sub

	Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
		Try

            'Check did user select one control?
            If Not Me.chkfileTypeDLY.Checked And Not Me.chkfileTypeDOC.Checked And Not Me.chkfileTypeRTF.Checked And Not Me.chkfileTypeDTB.Checked And Not Me.chkfileTypeLAY.Checked And Not Me.chkfileTypeMATH.Checked And Not Me.chkfileTypeRULE.Checked And Not Me.chkfileTypeTOOL.Checked And Not Me.chkfileTypeTPL.Checked And Not Me.chkfileTypePICKLISTS.Checked Then
                MessageBox.Show("You must select at least one 'Settings Option'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
			If Me.chklstCustomTable.CheckedItems.Count = 0 Then
				MessageBox.Show("You must select at least one 'Custom table'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Exit Sub
			End If

			' Both entries are compared as typed, so entries that differ only in leading or
			' trailing spaces do not match.
			If Me.chkPassWordProtectFile.CheckState = CheckState.Checked AndAlso (Me.txtPassword1.Text = "" OrElse Me.txtPassword1.Text <> Me.txtPassword2.Text) Then
				MessageBox.Show("Passwords do not match!", "Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
				Me.txtPassword1.Focus()
				Exit Sub
			End If

			''open save file dialog
			Dim directoryPath As String = Application.StartupPath + "\Plugins\Gallanex Computing\CustomViewTemplates\"
            Dim saveFileDialog As New SaveFileDialog
            saveFileDialog.DefaultExt = "zip"
            saveFileDialog.InitialDirectory = Computer.JustPath(directoryPath)
            saveFileDialog.Filter = "Zip Files|*.ZIP|All Files| *.*"
            If saveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Only the Name strings of the checked descriptors are passed on, not the
                ' descriptor objects.
                Dim customEntityDescriptors As New ArrayList
                For Each customEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In Me.chklstCustomTable.CheckedItems
                    customEntityDescriptors.Add(customEntityDescriptor.Name)
                Next

                ' When protection is off, "" is passed as the password. The ten flags follow the
                ' export method's order: DTB, DLY, LAY, RULE, MATH, DOC, RTF, TPL, TOOL,
                ' PICKLISTS. This is not the order used in the check above.
                If CustomSubEntity.ExportCustomTableSettings(Me.HostFramework, customEntityDescriptors, Me.Preferences.PreferenceFolderShared, saveFileDialog.FileName, If(Me.chkPassWordProtectFile.Checked, Me.txtPassword1.Text, ""), Me.chkfileTypeDTB.Checked, Me.chkfileTypeDLY.Checked, Me.chkfileTypeLAY.Checked, Me.chkfileTypeRULE.Checked, Me.chkfileTypeMATH.Checked, Me.chkfileTypeDOC.Checked, Me.chkfileTypeRTF.Checked, Me.chkfileTypeTPL.Checked, Me.chkfileTypeTOOL.Checked, Me.chkfileTypePICKLISTS.Checked) Then
                    ' The dialog closes only if the call returns True and the file exists on disk.
                    ' On a False return nothing is shown and the form stays open.
                    If System.IO.File.Exists(saveFileDialog.FileName) Then

                        MessageBox.Show("Export complete.                                    ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Setting DialogResult to OK tells the caller that the export succeeded.
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    Else
                        MessageBox.Show("Error creating file: " & saveFileDialog.FileName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                End If

            End If
            saveFileDialog.Dispose()
		Catch ex As Exception
			' An exception is logged and the form stays open so the user can retry.
			LogError.Write(ex, "btnOK_Click")
		End Try

	End Sub

	Private Sub chkPassWordProtectFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPassWordProtectFile.CheckedChanged
		' The password boxes can be edited only while protection is checked.
		Me.grpBoxPassword.Enabled = Me.chkPassWordProtectFile.Checked
	End Sub
End Class
