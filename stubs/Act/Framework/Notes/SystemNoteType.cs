// Stands in for Act.Framework.Notes.SystemNoteType (outside code that can't be had): the note types ACT! defines itself.
namespace Act.Framework.Notes
{
    public enum SystemNoteType { Note = 100, Email = 101, FileAttachment = 102, General = 103 }
}
