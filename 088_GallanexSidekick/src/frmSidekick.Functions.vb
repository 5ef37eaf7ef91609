Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Computer

''' <summary>
''' Written (declared in no folder): the welcome panel's list of known databases, kept in the
''' Sidekick's preferences as one "DatabaseList" value of full paths separated by "|", and the
''' Import and About commands of the File and Help menus.
''' </summary>
Partial Public Class frmSidekick

    ''' <summary>Fills the list of databases from the preferences and selects LastPadFile in it.</summary>
    Private Sub DataBaseListLoad(ByVal LastPadFile As String)
        Try
            lbDatabases.Items.Clear()
            For Each sPath As String In PreferencesStandAlone.GetValue("DatabaseList").Split("|"c)
                If sPath <> String.Empty Then lbDatabases.Items.Add(New ObjectNamed(sPath, JustFileNameNoExt(sPath)))
            Next
            For Each oNamedObject As ObjectNamed In lbDatabases.Items
                If oNamedObject.Value = LastPadFile Then lbDatabases.SelectedItem = oNamedObject
            Next
        Catch ex As Exception
            LogError.Write(ex, "frmSidekick:DataBaseListLoad")
        End Try
    End Sub

    ''' <summary>Writes the list of databases to the preferences.</summary>
    Private Sub DataBaseListSave()
        Try
            Dim paths As New List(Of String)
            For Each oNamedObject As ObjectNamed In lbDatabases.Items
                paths.Add(CStr(oNamedObject.Value))
            Next
            PreferencesStandAlone.SetValue("DatabaseList", String.Join("|", paths.ToArray))
        Catch ex As Exception
            LogError.Write(ex, "frmSidekick:DataBaseListSave")
        End Try
    End Sub

    ''' <summary>File, Import: the import wizard over the open database.</summary>
    Private Sub OpenImport()
        Try
            If Not HostFramework.IsLoggedOn Then Exit Sub
            Dim oImport As New Gallanex.Common.ImportEngine.frmImporter(HostFramework, PreferencesDIT)
            oImport.ShowDialog(Me)
        Catch ex As Exception
            LogError.Write(ex, "frmSidekick:OpenImport")
        End Try
    End Sub

    ''' <summary>Help, About: the Sidekick's About window.</summary>
    Private Sub OpenAbout()
        Try
            Dim oAbout As New frmAboutMore
            oAbout.ShowDialog(Me)
        Catch ex As Exception
            LogError.Write(ex, "frmSidekick:OpenAbout")
        End Try
    End Sub

End Class
