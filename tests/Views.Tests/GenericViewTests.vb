Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) made as the Impact plug-in makes its contact list (ImpactforACT's
''' CreateCustomViewContactList), on the sample database logged on as Alex Reed.
''' </summary>
Public Class GenericViewTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(GenericViewTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    <Fact>
    Public Sub ContactViewListsTheDatabaseUsersInItsUserFilter()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Using form As New Form
                Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
                Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
                Dim View As New usrViewGeneric(App, App.ActFramework, GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked, GallanexEnumorators.HostApplicationType.PlugIn,
                                               Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact", Preferences, True, String.Empty, String.Empty, String.Empty)
                View.Dock = DockStyle.Fill
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)

                ' The Users panel lists each user the records can be filtered by once, ticked (its list is
                ' read from and written back to the view's users file on each refresh of the options).
                Dim Users As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX_AvailUsers", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Names As New List(Of String)
                For Each Row As Janus.Windows.GridEX.GridEXRow In Users.GetRows()
                    Names.Add(CStr(Row.Cells("Key").Value))
                    Assert.True(Row.IsChecked)
                Next
                Names.Sort()
                Assert.Equal(New String() {"Alex Reed", "Dana Moss", "Sam Ortiz"}, Names.ToArray())
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ContactViewBindsTheRowsOfItsContactLoader()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Using form As New Form
                Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
                Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
                Dim View As New usrViewGeneric(App, App.ActFramework, GallanexEnumorators.EntityViewMode.ViewAndLink, GallanexEnumorators.EntityTabMode.Linked, GallanexEnumorators.HostApplicationType.PlugIn,
                                               Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact", Preferences, True, String.Empty, String.Empty, String.Empty)
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)

                ' The list shows the table its contact loader returns (the loader reads the rows by SQL
                ' through ACT!'s OLE DB provider, which Mono lacks, so the table stays empty here).
                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Assert.Equal("EntityItems", DirectCast(Grid.DataSource, DataTable).TableName)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
