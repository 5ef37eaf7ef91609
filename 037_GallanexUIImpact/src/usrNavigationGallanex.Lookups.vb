' LookupCreate, LookupSave and LookupRemove, which the navigation bar's lookups menu calls and no folder
' holds: written from the bar's other lookup members. A lookup made in ACT!'s advanced query is saved
' as a .qry in the workgroup's Queries folder, where BindLookupsAct lists it; Remove deletes the file
' of the selected rule (a lookup of the add-on's folder, of the Queries folder, or a saved list: the
' file names the bar lists) and its rule. The buttons of the lookups panel run the same members.
Imports System.IO
Imports Act.Framework.Lookups
Imports Gallanex.Common.Utilities

Partial Public Class usrNavigationGallanex

    Private Sub LookupCreate()
        Try
            HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
            uiBtnLookupSave.Enabled = Not HostApplication.ApplicationState.IsCurrentContactQueryAllContacts
        Catch ex As Exception
            LogError.Write(ex, "LookupCreate")
        End Try
    End Sub

    Private Sub LookupSave()
        Try
            Dim oLookup As ContactLookup = TryCast(HostApplication.ApplicationState.CurrentContactQuery, ContactLookup)
            If oLookup Is Nothing Then
                MessageBox.Show("ACT! does not have a lookup at this time.", AssemblyInfo.Description, MessageBoxButtons.OK)
                Exit Sub
            End If
            saveFileDialog1.DefaultExt = "qry"
            saveFileDialog1.FileName = ""
            saveFileDialog1.Filter = "ACT Lookup (*.qry)|*.qry"
            saveFileDialog1.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\"
            If saveFileDialog1.ShowDialog(Me) = DialogResult.OK Then
                Using fs As New FileStream(saveFileDialog1.FileName, FileMode.Create)
                    HostFramework.Lookups.SaveLookupCriteria(oLookup.GetLookupCriteria(), fs)
                End Using
                LookupsTablesBind()
            End If
        Catch ex As Exception
            LogError.Write(ex, "LookupSave")
        End Try
    End Sub

    Private Sub LookupRemove()
        Try
            If GridEX_FilesDataRules.GetRow Is Nothing OrElse GridEX_FilesDataRules.GetRow.DataRow Is Nothing Then Exit Sub
            Dim aKey As String = CType(GridEX_FilesDataRules.GetRow.DataRow.Key, String)
            Dim sFileName As String
            Dim oRules As DataSet
            Select Case GridEX_FilesDataRules.GetRow.DataRow.FilterType.ToString.ToUpper
                Case "LOOKUP"
                    sFileName = AppLookupFolder & aKey & ".QRY"
                    oRules = oDSFilesCLPLookups
                Case "LOOKUP-!"
                    sFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & aKey & ".QRY"
                    oRules = oDSFilesACTLookups
                Case Else
                    sFileName = AppLookupFolder & HostFramework.CurrentDatabase & "\" & aKey & ".LST"
                    oRules = oDSFilesLookupLists
            End Select
            If MessageBox.Show("Remove the lookup '" & aKey & "'?", AssemblyInfo.Description, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
            If File.Exists(sFileName) Then File.Delete(sFileName)
            For Each row As DataRow In oRules.Tables("Rules").Rows
                If row("Key") IsNot DBNull.Value AndAlso row("Key") = aKey Then
                    oRules.Tables("Rules").Rows.Remove(row)
                    Exit For
                End If
            Next
            LookupsTablesSave()
            LookupsTablesBind()
        Catch ex As Exception
            LogError.Write(ex, "LookupRemove")
        End Try
    End Sub

    Private Sub uiBtnLookupCreate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnLookupCreate.Click
        LookupCreate()
    End Sub

    Private Sub uiBtnLookupSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnLookupSave.Click
        LookupSave()
    End Sub

    Private Sub uiBtnLookupEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnLookupEdit.Click
        EditCriteria()
    End Sub

    Private Sub uibtnLookupRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uibtnLookupRemove.Click
        LookupRemove()
    End Sub

End Class
