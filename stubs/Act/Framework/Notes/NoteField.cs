// Stand-in for Act.Framework.Notes.NoteField: the built-in fields of a note that have no column name of their own.
namespace Act.Framework.Notes
{
    public enum NoteField { CreatorId, ManagerId }
}
