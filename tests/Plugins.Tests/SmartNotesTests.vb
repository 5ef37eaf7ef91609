Imports System.Windows.Forms
Imports Xunit

<Assembly: Xunit.TestCollectionOrderer("Plugins.Tests.SmartNotesFirst", "Plugins.Tests")>

''' <summary>SmartNotes: sticky notes on ACT! records, behind its registration (a trial in its days counts as in use).</summary>
Public Class SmartNotesTests

    Private Shared ReadOnly Nag() As Object = {"frmNagRegistration", New Action(Of Form)(AddressOf Host.CloseNag), "MessageBox", DialogResult.No}

    ''' <summary>The plug-in's OnUnLoad leaves its handlers of Shared events in place (ACT! loads it once a process): an earlier test's plug-in must not act in this one.</summary>
    Private Shared Sub ForgetEarlierPlugins()
        For Each T As Type In {GetType(Gallanex.UI.SmartNotes.SmartNotesLicense), GetType(Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes)}
            For Each F As Reflection.FieldInfo In T.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
                If GetType([Delegate]).IsAssignableFrom(F.FieldType) Then F.SetValue(Nothing, Nothing)
            Next
        Next
    End Sub

    ''' <summary>At logon the trial's nag shows, then its note menus join the Edit menu; a new note on a database without the notes table first offers to add it; its settings list the note rules.</summary>
    <Fact>
    Public Sub MenusNewNoteAndSettings()
        Dim Seen As String = Nothing
        ForgetEarlierPlugins()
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

    ''' <summary>A note's colour, picked and the note closed, comes back when Show all notes opens it again (the notes table made as its template would make it).</summary>
    <Fact>
    Public Sub ANoteReopensInItsColour()
        ForgetEarlierPlugins()
        Dim NagSteps As Timer = Host.OnWindows(Nag)
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.UI.SmartNotes.SmartNotesLicense), Host.SampleCopy())
            ' The plug-in's mode is known once its nag is answered.
            For Wait As Integer = 1 To 50
                If Not NagSteps.Enabled Then Exit For
                Host.Pump(200)
            Next
            Host.Pump(1000)
            Dim Table = Gallanex.Common.Classes.CustomSubEntity.NewSubEntity(App.ActFramework, "Stickies", "Stickies", Act.Framework.CustomEntities.ParentEntity.Contact, True, "Notes", Nothing)
            App.ActFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.CustomEntitySave)
            For Each Field As String In {"NoteColor1", "NoteColor2", "NotePositionX", "NotePositionY", "NoteWidth", "NoteHeight", "Note", "Private"}
                Dim Kind As Act.Framework.Database.FieldDataType = If(Field = "Note", Act.Framework.Database.FieldDataType.Memo, If(Field = "Private", Act.Framework.Database.FieldDataType.YesNo, Act.Framework.Database.FieldDataType.Number))
                Gallanex.Common.Classes.CustomSubEntity.SubEntityFieldCreate(App.ActFramework, Table, Field, Field, Kind, 12, 12, 0, True, False, If(Kind = Act.Framework.Database.FieldDataType.Memo, Nothing, 0), Nothing, Nothing)
            Next
            App.ActFramework.Database.UnlockDatabase()
            Dim Note = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(App.ActFramework, "Stickies").CreateCustomEntity()
            Note.SetContacts(App.ActFramework.Contacts.GetContactAsContactList(App.ApplicationState.CurrentContact))
            Note.Update()

            ' The user opens the contact's notes, picks a colour and closes the note; then opens them again.
            Dim Picked As Drawing.Color = Drawing.Color.LightGreen
            Dim Shown As Drawing.Color = Drawing.Color.Empty
            Dim Closed As Boolean = False
            Host.OnWindows("frmSubEntityItemEditSmartNotes", New Action(Of Form)(Sub(F)
                                                                                     Dim Pick As Object = Host.Find(F, "ColorPickEdit1")
                                                                                     Pick.Color = Picked
                                                                                     F.Close()
                                                                                     Closed = True
                                                                                 End Sub))
            Host.MenuItem(App, "act-ui://com.act/application/menu/edit/SNFAOpen").PerformClick()
            For Wait As Integer = 1 To 30
                If Closed AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(F) TypeOf F Is Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes) Then Exit For
                Host.Pump(200)
            Next
            Host.OnWindows("frmSubEntityItemEditSmartNotes", New Action(Of Form)(Sub(F) Shown = F.BackColor))
            Host.MenuItem(App, "act-ui://com.act/application/menu/edit/SNFAOpen").PerformClick()
            For Wait As Integer = 1 To 30
                If Shown <> Drawing.Color.Empty Then Exit For
                Host.Pump(200)
            Next
            Assert.Equal(Picked.ToArgb(), Shown.ToArgb())
        End Using
    End Sub

End Class

''' <summary>
''' The test classes run one after another in one process, SmartNotes' first and then by name: the plug-ins keep
''' Shared state (ACT! loads each once a process), and a note's colour no longer reaches the new host's data
''' after the Attendee test's plug-ins have run.
''' </summary>
Public Class SmartNotesFirst
    Implements Xunit.ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal Collections As IEnumerable(Of Xunit.Abstractions.ITestCollection)) As IEnumerable(Of Xunit.Abstractions.ITestCollection) Implements Xunit.ITestCollectionOrderer.OrderTestCollections
        Return Collections.OrderBy(Function(C) If(C.DisplayName.Contains("SmartNotesTests"), 0, 1)).ThenBy(Function(C) C.DisplayName)
    End Function

End Class
