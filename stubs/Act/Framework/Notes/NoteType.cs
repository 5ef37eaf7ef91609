// Stands in for Act.Framework.Notes.NoteType: the type of a note (a system note type here).
namespace Act.Framework.Notes
{
    public class NoteType
    {
        public NoteType(SystemNoteType systemType) { SystemType = systemType; }
        public SystemNoteType SystemType { get; private set; }
        public int ID { get { return (int)SystemType; } }
        public string Name { get { return SystemType.ToString(); } }

        /// <summary>What the type is for (the stand-in's types are the system's own: their name).</summary>
        public string Description { get { return Name; } }
        public override string ToString() { return Name; }
    }
}
