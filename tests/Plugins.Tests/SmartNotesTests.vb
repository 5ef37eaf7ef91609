Imports System.Windows.Forms
Imports Xunit

''' <summary>SmartNotes: sticky notes on ACT! records, behind its registration (a trial in its days counts as in use).</summary>
Public Class SmartNotesTests

    Private Shared ReadOnly Nag() As Object = {"frmNagRegistration", New Action(Of Form)(Sub(F) F.Close()), "MessageBox", DialogResult.No}

    ''' <summary>At logon the trial's nag shows, then its note menus join the Edit menu; a new note on a database without the notes table first offers to add it; its settings list the note rules.</summary>
    <Fact>
    Public Sub MenusNewNoteAndSettings()
        Dim Seen As String = Nothing
        Host.OnWindows(Nag)
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.UI.SmartNotes.SmartNotesLicense), Host.SampleCopy())
            Host.Pump(2000)
            Assert.NotNull(Host.MenuItem(App, "act-ui://com.act/application/menu/edit/SNFAOpen"))
            Host.OnWindows("frmWelcomeSmartNotes", New Action(Of Form)(Sub(F)
                                                                           Seen = Host.Find(F, "btnAddTable").Text
                                                                           F.Close()
                                                                       End Sub))
            Gallanex.UI.SmartNotes.SmartNotesLicense.CreateNote(True)
            Host.Pump(500)
            Assert.Equal("Enable Notes Now", Seen)

            ' Its Tools menu item opens the settings, listing the note rules of the shared folder; OK saves them.
            Dim Rules As Integer = -1
            Host.OnWindows("frmAboutSmartNotes", New Action(Of Form)(Sub(F)
                                                                         Rules = CType(Host.Find(F, "GridRules"), DataGridView).Rows.Count
                                                                         CType(Host.Find(F, "uiBtnOK"), Button).PerformClick()
                                                                     End Sub))
            Host.MenuItem(App, "act-ui://com.act/application/menu/tools/SMTMenu").PerformClick()
            Assert.True(Rules > 0)
        End Using
    End Sub

End Class
