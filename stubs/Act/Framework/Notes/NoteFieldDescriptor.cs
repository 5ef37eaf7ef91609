// Stands in for Act.Framework.Notes.NoteFieldDescriptor: a field of the Note table, read on a record like the
// fields of the other tables.
namespace Act.Framework.Notes
{
    public class NoteFieldDescriptor : Act.Framework.ComponentModel.DBFieldDescriptor
    {
        public NoteFieldDescriptor() { }

        internal NoteFieldDescriptor(DataStore store, string column) : base(store, "Note", column) { }
    }
}
