Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The custom-table details panel (usrSubEntityItemEditGallanex), opened on the custom table
''' PROJECTS with a layout file of no fields.
''' </summary>
Public Class SubEntityItemPanelSaveTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    ''' <summary>
    ''' The user clicks New while the current record can't be saved (the panel's list has no record, on which
    ''' SaveChanges answers False): no item is added, and no New event is raised (it was raised all the same, for
    ''' the current record, and the list view refreshed on it).
    ''' </summary>
    <Fact>
    Public Sub NewWhoseSaveFailsRaisesNoNewEvent()
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "edit99-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Raised As Integer = 0
        Dim Handler As New usrSubEntityItemEditGallanex.CustomSubEntityEventHandler(Sub(S, E) Raised += 1)
        AddHandler usrSubEntityItemEditGallanex.CustomSubEntityNew, Handler
        Try
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
            Dim Manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Framework, "PROJECTS")
            Dim Layout As String = Path.Combine(Folder, "empty.dly")
            IO.File.WriteAllText(Layout, "<Object type=""" & GetType(Form).AssemblyQualifiedName & """ name=""Form1"" children=""Controls""></Object>")
            Dim Share As String = Framework.SupplementalFileManager.Workgroup.Path.ToString()
            Dim View As New Preferences_View(Folder & "\", Share, Framework.CurrentDatabase, "PROJECTS", True, String.Empty)
            Dim Pref As New Preferences_Impact(Folder & "\", Share, Framework.CurrentDatabase)
            Dim Source As New BindingSource
            ' Through reflection, as its grid parameter's type (Janus) and its mode types (Utilities) are no references of the tests.
            Dim Ctor As ConstructorInfo = GetType(usrSubEntityItemEditGallanex).GetConstructors().Single(Function(C) C.GetParameters().Length = 14)
            Dim Params As ParameterInfo() = Ctor.GetParameters()
            Using Panel As usrSubEntityItemEditGallanex = CType(Ctor.Invoke({App, Framework, [Enum].ToObject(Params(2).ParameterType, 0), [Enum].ToObject(Params(3).ParameterType, 0), Manager, Source, Nothing, Nothing, Nothing, Nothing, View, Pref, Layout, [Enum].ToObject(Params(13).ParameterType, 0)}), usrSubEntityItemEditGallanex)
                GetType(usrSubEntityItemEditGallanex).GetMethod("btnNew_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Panel, {Panel, EventArgs.Empty})
                Assert.Equal(0, Source.Count)
                Assert.Equal(0, Raised)
            End Using
        Finally
            RemoveHandler usrSubEntityItemEditGallanex.CustomSubEntityNew, Handler
            App.Dispose()
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
