Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The attach-to picker (frmSelectEntityAndSubItem), as AttachedTo and the views' "attach to parent" open it on the
''' custom table named: it offers the custom tables and shows the named one, whose name it gives back.
''' </summary>
Public Class SelectEntityAndSubItemTests

    <Fact>
    Sub ThePickerOpensOnTheTableNamed()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Assert.NotNull(CustomSubEntity.NewSubEntity(App.ActFramework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Folder As String = Path.Combine(Path.GetTempPath(), "picker-" & Guid.NewGuid().ToString("N")) & "\"
            Dim Preferences As New Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)

            Using Picker As New frmSelectEntityAndSubItem(App, App.ActFramework, Preferences, "PROJECTS")
                Picker.Show()
                Application.DoEvents()
                Dim Tables As ComboBox = DirectCast(Picker.Controls.Find("cboEntityNames", True)(0), ComboBox)
                Assert.Contains("Projects", Tables.Items.Cast(Of Object).Select(Function(i) i.ToString()))
                Assert.Equal("PROJECTS", Picker.GetSelectedParentEntityName())
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
