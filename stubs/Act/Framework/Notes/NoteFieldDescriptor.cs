// Stands in for Act.Framework.Notes.NoteFieldDescriptor: a field of the Note table, read on a record like the
// fields of the other tables.
namespace Act.Framework.Notes
{
    public class NoteFieldDescriptor : Act.Framework.ComponentModel.DBFieldDescriptor
    {
        public NoteFieldDescriptor() { }

        /// <summary>A built-in field of notes: the IDs of the note's creator and manager (the Note table's
        /// CreatedByID and ManagerID columns).</summary>
        public NoteFieldDescriptor(NoteField field)
        {
            StoreTable = "Note";
            StoreColumn = field == NoteField.CreatorId ? "CreatedByID" : field == NoteField.ManagerId ? "ManagerID" : field.ToString();
        }

        internal NoteFieldDescriptor(DataStore store, string column) : base(store, "Note", column) { }

        /// <summary>ACT!'s name of a note field: the note's property (DisplayDate), not a table's column as a contact
        /// field's real name.</summary>
        public override string Name { get { return StoreColumn; } }
    }
}
