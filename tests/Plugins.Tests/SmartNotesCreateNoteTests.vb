Imports System.Windows.Forms
Imports Xunit

Partial Public Class SmartNotesTests

    ''' <summary>
    ''' CreateNote(False) asks for a note without its window, and none opens. The overload dropped its OpenNote,
    ''' so the note window opened as for CreateNote(True). (The notes table made as its template would make it, with one
    ''' note on the current contact.)
    ''' </summary>
    <Fact>
    Public Sub CreateNoteNotToOpenOpensNoNoteWindow()
        ForgetEarlierPlugins()
        Dim NagSteps As Timer = Host.OnWindows(Nag)
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.UI.SmartNotes.SmartNotesLicense), Host.SampleCopy())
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

            Dim Earlier As List(Of Form) = Application.OpenForms.OfType(Of Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes)().Cast(Of Form).ToList()
            Gallanex.UI.SmartNotes.SmartNotesLicense.CreateNote(False)
            Host.Pump(1000)
            Dim Opened As List(Of Form) = Application.OpenForms.OfType(Of Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes)().Cast(Of Form).Except(Earlier).ToList()
            For Each Window As Form In Opened
                Window.Close()
            Next
            Assert.Empty(Opened)
        End Using
    End Sub

End Class
