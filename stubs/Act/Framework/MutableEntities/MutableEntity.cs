// Stand-in for Act.Framework.MutableEntities.MutableEntity: a record (contact, company, group,
// opportunity) whose changed fields are written by Update().
namespace Act.Framework.MutableEntities
{
    public abstract class MutableEntity
    {
        internal readonly Record Record;

        internal MutableEntity(Record record) { Record = record; }

        /// <summary>The record's ID (Guid.Empty until it is first written).</summary>
        public System.Guid ID { get { return Record.ID; } }

        /// <summary>Field values by name: Fields(name, isRealName).</summary>
        public EntityFields Fields { get { return new EntityFields(Record); } }

        /// <summary>Writes the changed fields to the database (the data file).</summary>
        public void Update() { Record.Update(); }

        /// <summary>The handler of a record's Updated notice.</summary>
        public delegate void UpdatedEventHandler(object sender, System.EventArgs e);
    }
}
