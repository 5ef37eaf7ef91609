// Stands in for Act.Framework.Notes.NoteFieldDescriptor (outside code that can't be had): the type that the project's declarations name.
namespace Act.Framework.Notes
{
    public class NoteFieldDescriptor
    {
    }
}
