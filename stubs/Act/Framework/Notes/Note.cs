// Stands in for Act.Framework.Notes.Note (outside code that can't be had): a note of the database (NoteManager makes them).
namespace Act.Framework.Notes
{
    public class Note
    {
        internal readonly Record Record;
        public Note() { }
        internal Note(Record record) { Record = record; }

        public System.Guid ID { get { return Record == null ? System.Guid.Empty : Record.ID; } }
        public string NoteText { get { return Record == null ? null : Record.Get<string>("Text", ""); } }
        /// <summary>Writes the note to the database (a new one is added).</summary>
        public void Update() { Record.Update(); }

        public System.DateTime DisplayDate { get { return Record == null ? System.DateTime.MinValue : Record.Get<System.DateTime>("DisplayDate", System.DateTime.MinValue); } }
    }
}
