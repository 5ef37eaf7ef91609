' Lets the user choose custom tables and settings categories and export them to a zip file, with
' an optional password. The constructor fills a checked list with the framework's custom
' sub-entities and preselects the one matching the default descriptor. The OK handler checks the
' choices, asks for a file path, and passes the checked tables' names and the category flags to
' CustomSubEntity.ExportCustomTableSettings. The dialog closes with OK only when the export
' reports success and the file exists.
Option Strict On
Option Explicit On

Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Public Class frmEntitySettingsExport

#Region "Class Level Declarations"
    ''' <summary>
    ''' Kept from the constructor and passed to the export call along with the shared preference
    ''' folder.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact

#End Region

#Region " Constructors "

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal cPreferences_Toolkit As Preferences_Impact, ByVal DefaultEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Preferences = cPreferences_Toolkit

        Try
            ' If loading fails, the error is logged and the form still opens with an empty list.
            chklstCustomTable.Items.AddRange(Me.HostFramework.CustomEntities.GetCustomSubEntities())
            chklstCustomTable.DisplayMember = "DisplayName"
            If chklstCustomTable.Items.Count > 0 Then
                chklstCustomTable.SelectedIndex = 0
            End If
            ' Sorting happens before the default lookup below, so the index that lookup counts
            ' matches the sorted display order.
            chklstCustomTable.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "chklstCustomTable.Items.AddRange")
        End Try

        ' Any failure while matching the default is ignored, and the selection set above stays as
        ' it is.
        Try
            If Not DefaultEntityDescriptor Is Nothing Then
                Dim Index As Integer = 0
                Dim CustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
                ' Index counts list positions, and the first item whose Name matches wins; for
                ' example, a match on the third item selects index 2.
                For Each CustomEntityDescriptor In chklstCustomTable.Items
                    If CustomEntityDescriptor.Name = DefaultEntityDescriptor.Name Then
                        chklstCustomTable.SelectedIndex = Index
                        Exit For
                    End If
                    Index += 1
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region " Control Events "

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Try
            ' The message appears only when all eight category boxes are unchecked; checking any
            ' one of them lets validation continue.
            If chkfileTypeDLY.Checked = False And _
                        chkfileTypeDOC.Checked = False And _
                                 chkfileTypeDTB.Checked = False And _
                                             chkfileTypeLAY.Checked = False And _
                                                         chkfileTypeMATH.Checked = False And _
                                                                     chkfileTypeRULE.Checked = False And _
                                                                                     chkfileTypeTOOL.Checked = False And _
                                                                                                         chkfileTypeTPL.Checked = False Then
                MessageBox.Show("You must select at least one 'Settings Option'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If chklstCustomTable.CheckedItems.Count = 0 Then
                MessageBox.Show("You must select at least one 'Custom table'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Passwords are checked only when protection is on; an empty first box is rejected
            ' even if the second box is also empty.
            If chkPassWordProtectFile.CheckState = CheckState.Checked Then
                If txtPassword1.Text = "" OrElse txtPassword1.Text <> txtPassword2.Text Then
                    MessageBox.Show("Passwords do not match!", "Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtPassword1.Focus()
                    Exit Sub
                End If
            End If

            ' The starting folder sits under the user's Documents folder; the user can still save
            ' anywhere.
            Dim strImportDirectory As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\\Gallanex.Templates\CustomView Templates\"
            Dim SaveFileDialog As New SaveFileDialog
            SaveFileDialog.DefaultExt = "zip"
            SaveFileDialog.InitialDirectory = Computer.JustPath(strImportDirectory)
            SaveFileDialog.Filter = "Zip Files|*.ZIP|All Files| *.*"

            If SaveFileDialog.ShowDialog = DialogResult.OK Then

                Dim SelectedEntityList As ArrayList = New ArrayList
                ' Only the Name of each checked descriptor is passed on, not the descriptor
                ' itself.
                For Each Item As CustomEntityDescriptor In chklstCustomTable.CheckedItems
                    SelectedEntityList.Add(Item.Name)
                Next

                ' When protection is off, an empty string is passed as the password. The category
                ' flags are positional, so their order must match the callee's parameter order, or
                ' categories would be swapped.
                Dim Success As Boolean = CustomSubEntity.ExportCustomTableSettings(Me.HostFramework, _
                                                    SelectedEntityList, _
                                                    Me.Preferences.PreferenceFolderShared, _
                                                    SaveFileDialog.FileName, _
                                                    If(Me.chkPassWordProtectFile.Checked, Me.txtPassword1.Text, ""), _
                                                    chkfileTypeDTB.Checked, _
                                                    chkfileTypeDLY.Checked, _
                                                    chkfileTypeLAY.Checked, _
                                                    chkfileTypeRULE.Checked, _
                                                    chkfileTypeMATH.Checked, _
                                                    chkfileTypeDOC.Checked, _
                                                    chkfileTypeTPL.Checked, _
                                                    chkfileTypeTOOL.Checked)

                ' When the export returns False, no message is shown here and the dialog stays
                ' open.
                If Success Then

                    ' A True result alone is not enough; the file must also exist on disk before
                    ' the dialog reports completion.
                    If System.IO.File.Exists(SaveFileDialog.FileName) Then
                        MessageBox.Show("Export complete.                                    ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.Close()
                    Else
                        MessageBox.Show("Error creating file: " & SaveFileDialog.FileName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                End If

            End If
            SaveFileDialog.Dispose()


        Catch ex As Exception
            LogError.Write(ex, "btnOK_Click")
        End Try
    End Sub

    Private Sub chkPassWordProtectFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPassWordProtectFile.CheckedChanged
        ' Keeps the password boxes usable only while protection is ticked.
        grpBoxPassword.Enabled = chkPassWordProtectFile.Checked
    End Sub

#End Region

End Class
