' Lets the user export settings for chosen custom sub-entity tables to a zip file. The constructor
' fills the table checklist from the host framework's custom sub-entities, sorts it, and
' highlights the table whose name matches the default descriptor. The OK handler checks that at
' least one settings type and one table are ticked and that the passwords agree. It then asks for
' a target path and passes the ticked table names, the shared preference folder, the password and
' each file-type flag to CustomSubEntity.ExportCustomTableSettings. The form closes with OK only
' when that call returns True and the file exists.
Imports System.IO
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Computer


Public Class frmEntitySettingsExport
    Inherits Common.Classes.CustomControls.FormGallanex

#Region " Local Variables "
    ''' <summary>
    ''' Kept from the constructor for the export call in btnOK_Click; Preferences supplies the
    ''' shared preference folder.
    ''' </summary>
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
#End Region

    Public Sub New(ByVal HostFramework As ActFramework, ByVal cPreferences_Toolkit As Preferences_Impact, ByVal DefaultEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.Preferences = cPreferences_Toolkit

        Try
            Me.chklstCustomTable.Items.AddRange(Me.HostFramework.CustomEntities.GetCustomSubEntities)
            Me.chklstCustomTable.DisplayMember = "DisplayName"
            If Me.chklstCustomTable.Items.Count > 0 Then
                Me.chklstCustomTable.SelectedIndex = 0
            End If
            ' Sorting happens before the default-table search below, so the index counted there
            ' matches the sorted order.
            Me.chklstCustomTable.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "chklstCustomTable.Items.AddRange")
        End Try

        Try

            'Select the default custom table in the list
            If DefaultEntityDescriptor IsNot Nothing Then
                Dim Count As Integer = 0
                For Each oDataRow As Act.Framework.CustomEntities.CustomEntityDescriptor In Me.chklstCustomTable.Items
                    If oDataRow.Name = DefaultEntityDescriptor.Name Then
                        Me.chklstCustomTable.SelectedIndex = Count
                        Exit For
                    End If
                    Count += 1
                Next
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        Try

            ' Each check box maps to one flag argument of the export call, and at least one must
            ' be ticked.
            If Me.chkfileTypeDLY.Checked = False And Me.chkfileTypeDOC.Checked = False And _
               Me.chkfileTypeRTF.Checked = False And Me.chkfileTypeDTB.Checked = False And _
               Me.chkfileTypeLAY.Checked = False And Me.chkfileTypeMATH.Checked = False And Me.chkfileTypeRULE.Checked = False And _
               Me.chkfileTypeTOOL.Checked = False And Me.chkfileTypeTPL.Checked = False And Me.chkfileTypePICKLISTS.Checked = False Then
                MessageBox.Show("You must select at least one 'Settings Option'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            If Me.chklstCustomTable.CheckedItems.Count = 0 Then
                MessageBox.Show("You must select at least one 'Custom table'.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            'Password validation
            If Me.chkPassWordProtectFile.CheckState = CheckState.Checked Then 'Trying to password protect the file
                ' The match is on the text as typed, so entries that differ only in leading or
                ' trailing spaces fail; an empty password fails too.
                If Me.txtPassword1.Text = "" OrElse Me.txtPassword1.Text <> Me.txtPassword2.Text Then
                    MessageBox.Show("Passwords do not match!", "Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.txtPassword1.Focus()
                    Return
                End If
            End If

            Dim DefaultPath As String = System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex Computing\CustomViewTemplates\"

            Dim SaveFileDialog As New SaveFileDialog
            SaveFileDialog.DefaultExt = "zip"
            SaveFileDialog.InitialDirectory = JustPath(DefaultPath)
            SaveFileDialog.Filter = "Zip Files|*.ZIP|All Files| *.*"

            If SaveFileDialog.ShowDialog = DialogResult.OK Then

                'Work out the tables
                Dim Tables As New ArrayList
                ' Only ticked tables are exported, passed by Name in the list's sorted order.
                For Each oCustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor In Me.chklstCustomTable.CheckedItems
                    Tables.Add(oCustomEntityDescriptor.Name)
                Next

                ' An empty string is passed as the password when protection is off. The flag
                ' arguments follow a different order from the checks above, so match them by name
                ' when editing.
                Dim ExportResult As Boolean = CustomSubEntity.ExportCustomTableSettings(Me.HostFramework, Tables, Me.Preferences.PreferenceFolderShared, SaveFileDialog.FileName, If(Me.chkPassWordProtectFile.Checked, Me.txtPassword1.Text, ""), chkfileTypeDTB.Checked, chkfileTypeDLY.Checked, chkfileTypeLAY.Checked, chkfileTypeRULE.Checked, chkfileTypeMATH.Checked, chkfileTypeDOC.Checked, chkfileTypeRTF.Checked, chkfileTypeTPL.Checked, chkfileTypeTOOL.Checked, chkfileTypePICKLISTS.Checked)

                ' When the export returns False, no message is shown and the form stays open.
                If ExportResult = True Then 'File created successfully
                    ' Success is reported only if the file is also found on disk; otherwise an
                    ' error naming the path is shown and the form stays open.
                    If File.Exists(SaveFileDialog.FileName) Then
                        MessageBox.Show("Export complete.                                    ", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.DialogResult = DialogResult.OK
                        Me.Close()
                    Else
                        MessageBox.Show("Error creating file: " + SaveFileDialog.FileName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
            SaveFileDialog.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "btnOK_Click")
        End Try

    End Sub

    Private Sub chkPassWordProtectFile_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkPassWordProtectFile.CheckedChanged
        ' Keeps the password fields usable only while protection is ticked, the same state in
        ' which btnOK_Click checks them.
        Me.grpBoxPassword.Enabled = chkPassWordProtectFile.Checked
    End Sub

End Class
