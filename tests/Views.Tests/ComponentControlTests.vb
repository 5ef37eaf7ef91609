Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The component control (usrComponentControlGeneric) hosting the contact view, on the sample database logged on
''' as Alex Reed.
''' </summary>
Public Class ComponentControlTests

    ''' <summary>
    ''' The inner view is built on the first paint only; every later paint built and added one more.
    ''' </summary>
    <Fact>
    Public Sub RepaintingKeepsTheOneInnerView()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim Folder As String = Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
                Dim Preferences As New Gallanex.Common.Classes.Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString)
                Dim Component As New usrComponentControlGeneric(App, App.ActFramework, GallanexEnumorators.ApplicationMode.ACT, GallanexEnumorators.EntityTabMode.Linked, GallanexEnumorators.ComponentStyle.List,
                                                                Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact", "Contacts", True, Preferences, String.Empty, GallanexEnumorators.HostApplicationType.PlugIn)
                form.Controls.Add(Component)
                form.Show()
                For Paint As Integer = 1 To 3
                    Component.Refresh()
                Next

                Dim Views As Integer = Component.Controls.Find("pnlGenericView", True)(0).Controls.OfType(Of usrViewGeneric)().Count()
                Assert.Equal(1, Views)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
