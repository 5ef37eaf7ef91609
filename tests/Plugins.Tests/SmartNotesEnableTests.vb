Imports System.IO
Imports System.Windows.Forms
Imports Xunit

Partial Public Class SmartNotesTests

    ''' <summary>
    ''' Enable Notes Now imports the notes table from the template in the host's Plugins folder (as the full build puts it
    ''' beside bin's host), then a new note on the current contact saves.
    ''' </summary>
    <Fact>
    Public Sub EnableNotesNowAddsTheNotesTableAndANewNoteSaves()
        Dim Template As String = Path.Combine("Plugins", "Gallanex Computing", "CustomViewTemplates", "Views", "Stickies.zip")
        Dim Bin As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "bin"))
        Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Application.StartupPath, Template)))
        File.Copy(Path.Combine(Bin, Template), Path.Combine(Application.StartupPath, Template), True)
        ForgetEarlierPlugins()
        Dim Steps As Timer = Host.OnWindows(Nag)
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.UI.SmartNotes.SmartNotesLicense), Host.SampleCopy())
            While Steps.Enabled
                Host.Pump(200)
            End While
            Host.Pump(1000)
            Steps = Host.OnWindows("frmWelcomeSmartNotes", New Action(Of Form)(Sub(F) CType(Host.Find(F, "btnAddTable"), Button).PerformClick()), "MessageBox", DialogResult.OK)
            Gallanex.UI.SmartNotes.SmartNotesLicense.CreateNote(True)
            While Steps.Enabled
                Host.Pump(200)
            End While
            Dim Notes = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(App.ActFramework, "Stickies")
            Assert.NotNull(Notes)
            Dim Before As Integer = Gallanex.Common.Classes.CustomSubEntity.GetEntityList(Notes, App.ApplicationState.CurrentContact, Nothing, Nothing).Count

            ' A new note opens in its window over the current contact; the user clicks back into ACT!, and it is kept (the
            ' window's Deactivate, which Xvfb without a window manager doesn't send, is raised as the window system would).
            Dim Earlier As List(Of Form) = Application.OpenForms.OfType(Of Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes)().Cast(Of Form).ToList()
            Gallanex.UI.SmartNotes.SmartNotesLicense.CreateNote(True)
            Host.Pump(1000)
            For Each Note As Form In Application.OpenForms.OfType(Of Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes)().Cast(Of Form).Except(Earlier).ToList()
                GetType(Form).GetMethod("OnDeactivate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Note, {EventArgs.Empty})
            Next
            Assert.Equal(Before + 1, Gallanex.Common.Classes.CustomSubEntity.GetEntityList(Notes, App.ApplicationState.CurrentContact, Nothing, Nothing).Count)
        End Using
    End Sub

End Class
